Partial Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

#Region "Métodos"

    ''' <summary>
    ''' Builds the result DataSet from dsInicial.Tables(0), which must have the columns marca,
    ''' radio, porMercado, por, mmes and población. The first table holds raw per-band values for
    ''' the own brand and each listed competitor. The second holds running totals from the 5 km band
    ''' outward.
    ''' </summary>
    Private Function ConstruirTablaFinal_DatosCompletos(ByVal dsInicial As DataSet) As DataSet
        ' dsFinal is what the method returns. Both Add calls on it run unconditionally, so it
        ' carries the two tables even when no brand matched and both are empty. Neither table gets
        ' a TableName in this method, so a caller has to pick them out by position rather than by
        ' name.
        Dim dsFinal As New DataSet
        ' dtDatosCompletos gets one row per brand that has source rows. Each band cell holds that
        ' band's own value as read from dsInicial, changed only by the column's text-to-Double
        ' conversion. The cumulative half of the method reads it back by column name, so these
        ' column names are what ties the two halves together.
        Dim dtDatosCompletos As New DataTable
        ' dtDatosCompletosPorcentajes is filled only after the raw table is complete. Each of its
        ' cells is computed from the raw row with the same index and from nothing else, so one
        ' brand's figures never affect another's.
        Dim dtDatosCompletosPorcentajes As New DataTable
        ' dr is reused for the rows of both tables. Each row is added before dr is pointed at a
        ' new one.
        Dim dr As DataRow

        'MARCAS
        Dim ds As DataSet = PELRAVEL_Base.WebDs.MyReader("Select distinct g.marca " & _
                " from dbo.Cobertura_Marcas_GeoRedes g,administracionOnline.dbo.usrMarcasCompetenciaOnline m " & _
                " where g.MARCA <> '" & Replace(UserInfo.NombreMarcaVentas, "'", "''") & "' and g.MARCA=m.MARCA " & _
                " and m.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                " and m.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                " and m.Product='" & Replace(UserInfo.Product, "'", "''") & "' " & _
                " and m.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
                " order by 1 ", True, "YOUR_SERVICE_PASSWORD", "Table", UserInfo.DataBase)

        ' T_Marcas is built in step with CadenaMarcasCorregido and gets the same names in the same
        ' order, name substitution included. It holds them as one string of single-quoted names
        ' joined by commas, such as 'A','B'.
        Dim T_Marcas As String = ""
        ' Holds the own brand first, then the competitors in query order. This order decides the
        ' row order of both tables.
        Dim CadenaMarcasCorregido As New List(Of String)
        ' The list starts with the own brand. Because of ToUpper, a sales brand of kia, Kia or KIA
        ' is entered as KIA MOTORS.
        Select Case UserInfo.NombreMarcaVentas.ToUpper
            ' Only an exact match after upper-casing lands here. The same name with a trailing
            ' space, or already in its longer rewritten form, goes to Case Else and is kept
            ' exactly as given.
            Case "KIA"
                ' T_Marcas is still empty at this point, and one of the two branches always
                ' appends the own brand, so the string is non-empty before the competitor loop
                ' starts.
                T_Marcas = T_Marcas & "'KIA MOTORS'"
                ' After this substitution the head entry differs from NombreMarcaVentas. That is
                ' the one case where the competitor loop further down does not skip the own brand.
                CadenaMarcasCorregido.Add("KIA MOTORS")
            Case Else
                ' Here the own brand keeps its original casing. The head entry therefore equals
                ' NombreMarcaVentas exactly, so the competitor loop skips it and the own row comes
                ' only from the separate lookup that runs before that loop.
                T_Marcas = T_Marcas & "'" & UserInfo.NombreMarcaVentas & "'"
                CadenaMarcasCorregido.Add(UserInfo.NombreMarcaVentas)
        End Select

        ' ds holds the distinct competitor brands on file for the current user, product and
        ' database, with the own sales brand excluded and the result sorted by name. Single quotes
        ' in the UserInfo values are doubled so each value stays inside its SQL literal. When the
        ' query returns no rows, the list keeps only the own brand, and only the own row can
        ' appear.
        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1

            ' T_Marcas already holds the own brand, so this test is true on every pass. Every
            ' competitor name is preceded by exactly one comma, giving 'A','B','C' with no leading
            ' or doubled comma.
            If T_Marcas.Length > 0 Then T_Marcas = T_Marcas & ","
            ' No row with a NULL marca can reach this point. In SQL both g.MARCA <> '...' and
            ' g.MARCA = m.MARCA evaluate to unknown for NULL, and the WHERE clause drops such
            ' rows. DISTINCT removes repeats only among the names as stored, before any
            ' substitution.
            Select Case ds.Tables("Table").Rows(i)("marca").ToString()
                ' Competitor names are compared as the query returned them, without ToUpper. A KIA
                ' entry is stored in the list, and later looked up, as KIA MOTORS.
                Case "KIA"
                    ' A result that holds both the short name and its rewritten form puts the
                    ' rewritten form into the list twice, and the lookup loop then adds two
                    ' identical rows for it. The same happens when the own brand was rewritten at
                    ' the head of the list and the query also returns the rewritten form.
                    T_Marcas = T_Marcas & "'KIA MOTORS'"
                    CadenaMarcasCorregido.Add("KIA MOTORS")
                Case Else
                    ' Any other name is appended exactly as the query returned it. Its spelling
                    ' must match the marca values in dsInicial for the brand to get a row later.
                    T_Marcas = T_Marcas & "'" & ds.Tables("Table").Rows(i)("marca").ToString() & "'"
                    ' After the loop the list length is the query's row count plus one, the extra
                    ' entry being the own brand at index 0.
                    CadenaMarcasCorregido.Add(ds.Tables("Table").Rows(i)("marca").ToString())
            End Select

        Next

        ' a. Crear estructura DataTable
        dtDatosCompletos.Columns.Add("MarcaCompleto", GetType(System.String))
        ' Each band from 5 to 60 km gets the same four Double columns: Merc, Pob, PorcenMerc and
        ' PorcenPob. Each is named after the radio value that fills it.
        dtDatosCompletos.Columns.Add("Merc5Completo", GetType(System.Double))
        ' Cells are read and written only by column name in this method. The order of these Add
        ' calls therefore matters only to whatever reads the columns by position or shows them in
        ' table order.
        dtDatosCompletos.Columns.Add("Pob5Completo", GetType(System.Double))
        ' Porcen values are stored here on the source's own scale, and the division by 100 happens
        ' only in the second table. A porMercado of 12.5 stays 12.5 here and becomes 0.125 there.
        dtDatosCompletos.Columns.Add("PorcenMerc5Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob5Completo", GetType(System.Double))
        ' The name column is followed by thirteen groups of four: twelve numbered bands from 5 to
        ' 60 plus the Mas60 group, 53 columns in all.
        dtDatosCompletos.Columns.Add("Merc10Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob10Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc10Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob10Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc15Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob15Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc15Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob15Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc20Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob20Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc20Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob20Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc25Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob25Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc25Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob25Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc30Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob30Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc30Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob30Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc35Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob35Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc35Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob35Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc40Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob40Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc40Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob40Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc45Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob45Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc45Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob45Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc50Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob50Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc50Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob50Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc55Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob55Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc55Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob55Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Merc60Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("Pob60Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMerc60Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPob60Completo", GetType(System.Double))
        ' The Mas60 group is filled from rows whose radio is 9999.
        dtDatosCompletos.Columns.Add("MercMas60Completo", GetType(System.Double))
        ' Nothing checks that a brand has a 9999 row. A brand without one keeps DBNull in these
        ' four columns, and the cumulative step then counts its beyond-60 share as 0.
        dtDatosCompletos.Columns.Add("PobMas60Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenMercMas60Completo", GetType(System.Double))
        dtDatosCompletos.Columns.Add("PorcenPobMas60Completo", GetType(System.Double))

        ' The own brand is added before any competitor, so when it has data it is always row 0 of
        ' both tables. When it has no matching rows it is left out, and the first competitor with
        ' data takes row 0.
        Dim t1 As DataRow()
        ' This lookup uses NombreMarcaVentas exactly as given, not the KIA MOTORS form that may
        ' head the brand list.
        t1 = dsInicial.Tables(0).Select("marca = '" & Replace(UserInfo.NombreMarcaVentas, "'", "''") & "'")
        ' When nothing matches, no own row is added here. Unless the name was rewritten at the
        ' head of the list, the competitor loop will not add one either, so the result then holds
        ' competitors only.
        If t1.Length > 0 Then
            ' NewRow returns a detached row whose Double columns start as DBNull, since none of
            ' them has a DefaultValue. That DBNull is the marker the cumulative step tests to find
            ' a missing band.
            dr = dtDatosCompletos.NewRow
            ' The own row shows the brand name as stored in dsInicial. Competitor rows show the
            ' list name in upper case instead.
            dr("MarcaCompleto") = t1(0)("marca").ToString()
            ' One source row is expected per radio band, and all of them fill this single output
            ' row.
            For i = 0 To t1.Length - 1

                ' Only the radio texts listed in these cases are matched, and there is no Case
                ' Else. Any other radio value is ignored. A band with no source row keeps DBNull,
                ' which the cumulative step reads as 0. If a brand has two source rows with the
                ' same radio, the later one overwrites the earlier.
                Select Case t1(i)("radio").ToString()

                    ' a. DISTANCIA
                    Case "5"
                        ' Each source row feeds its band in the same way: porMercado goes to
                        ' PorcenMerc, por to PorcenPob, mmes to Merc and población to Pob. The
                        ' value is passed as text and converted by the Double column. A DBNull
                        ' source field turns into an empty string through ToString, which the
                        ' column cannot store, so every source field must hold a number.
                        dr("PorcenMerc5Completo") = t1(i)("porMercado").ToString
                        ' The source fields porMercado, por, mmes and población, like radio, must
                        ' exist in dsInicial.Tables(0). Reading a column name the table lacks
                        ' throws an ArgumentException.
                        dr("PorcenPob5Completo") = t1(i)("por").ToString
                        ' The source count mmes lands in the Merc family, which the cumulative
                        ' step sums and formats as text without dividing by 100.
                        dr("Merc5Completo") = t1(i)("mmes").ToString
                        ' población is read by its accented name, so the source column must be
                        ' spelled exactly that way, accent included.
                        dr("Pob5Completo") = t1(i)("población").ToString

                    ' radio is matched through ToString, so it must render exactly as 5, 10 and so
                    ' on. A value that renders as "10.0", "10.00" or " 10" matches no case, and
                    ' its row is dropped without error.
                    Case "10"
                        dr("PorcenMerc10Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob10Completo") = t1(i)("por").ToString
                        dr("Merc10Completo") = t1(i)("mmes").ToString
                        dr("Pob10Completo") = t1(i)("población").ToString

                    ' Each case writes the same four columns with only the band suffix changed.
                    ' Adding a band means a case here, an identical case in the competitor block,
                    ' four columns in each table, and one more term in the cumulative sums of that
                    ' band and every band after it.
                    Case "15"
                        dr("PorcenMerc15Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob15Completo") = t1(i)("por").ToString
                        dr("Merc15Completo") = t1(i)("mmes").ToString
                        dr("Pob15Completo") = t1(i)("población").ToString

                    ' If a source field holds text that cannot be converted to Double, this
                    ' assignment throws. The exception leaves the method and no DataSet is
                    ' returned at all.
                    Case "20"
                        dr("PorcenMerc20Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob20Completo") = t1(i)("por").ToString
                        dr("Merc20Completo") = t1(i)("mmes").ToString
                        dr("Pob20Completo") = t1(i)("población").ToString

                    ' When a brand's source rows have different radios, their order does not
                    ' matter, because each case writes only its own four columns.
                    Case "25"
                        dr("PorcenMerc25Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob25Completo") = t1(i)("por").ToString
                        dr("Merc25Completo") = t1(i)("mmes").ToString
                        dr("Pob25Completo") = t1(i)("población").ToString

                    ' Several source rows feed one output row, so a brand with data only for some
                    ' bands, for example 5 and 9999, still gets a full-width row. The bands in
                    ' between stay DBNull here and count as 0 later.
                    Case "30"
                        dr("PorcenMerc30Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob30Completo") = t1(i)("por").ToString
                        dr("Merc30Completo") = t1(i)("mmes").ToString
                        dr("Pob30Completo") = t1(i)("población").ToString

                    Case "35"
                        dr("PorcenMerc35Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob35Completo") = t1(i)("por").ToString
                        dr("Merc35Completo") = t1(i)("mmes").ToString
                        dr("Pob35Completo") = t1(i)("población").ToString

                    Case "40"
                        dr("PorcenMerc40Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob40Completo") = t1(i)("por").ToString
                        dr("Merc40Completo") = t1(i)("mmes").ToString
                        dr("Pob40Completo") = t1(i)("población").ToString

                    ' Only the matched band's columns are touched, so a later row with a different
                    ' radio never overwrites values that earlier rows wrote for other bands.
                    Case "45"
                        dr("PorcenMerc45Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob45Completo") = t1(i)("por").ToString
                        dr("Merc45Completo") = t1(i)("mmes").ToString
                        dr("Pob45Completo") = t1(i)("población").ToString


                    ' Case "50" and Case "5" are whole-string matches, so a radio of "50" never
                    ' falls into the 5 km band.
                    Case "50"

                        dr("PorcenMerc50Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob50Completo") = t1(i)("por").ToString
                        dr("Merc50Completo") = t1(i)("mmes").ToString
                        dr("Pob50Completo") = t1(i)("población").ToString

                    Case "55"

                        dr("PorcenMerc55Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob55Completo") = t1(i)("por").ToString
                        dr("Merc55Completo") = t1(i)("mmes").ToString
                        dr("Pob55Completo") = t1(i)("población").ToString

                    ' 60 is the last numbered band. A radio above 60 other than 9999, such as 65,
                    ' matches no case and is dropped here, so it is also left out of the
                    ' cumulative table's Mas60 total.
                    Case "60"

                        dr("PorcenMerc60Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPob60Completo") = t1(i)("por").ToString
                        dr("Merc60Completo") = t1(i)("mmes").ToString
                        dr("Pob60Completo") = t1(i)("población").ToString

                    ' Radio 9999 feeds the Mas60 columns, the band past 60 km.
                    Case "9999"

                        ' This raw beyond-60 value is the one extra term that the cumulative
                        ' table's Mas60 columns add on top of the twelve numbered bands.
                        dr("PorcenMercMas60Completo") = t1(i)("porMercado").ToString
                        dr("PorcenPobMas60Completo") = t1(i)("por").ToString
                        dr("MercMas60Completo") = t1(i)("mmes").ToString
                        dr("PobMas60Completo") = t1(i)("población").ToString
                End Select

            Next
            ' The row is added only after all of the brand's source rows have been read. Columns
            ' of bands with no source row stay DBNull.
            dtDatosCompletos.Rows.Add(dr)
        End If

        ' -- DatosCompletos

        For il As Integer = 0 To CadenaMarcasCorregido.Count - 1
            ' An entry is skipped here only when it equals NombreMarcaVentas exactly as it stands.
            ' When the own brand was entered at the head of the list as KIA MOTORS, that entry
            ' does not match here, so it goes through the competitor lookup under the name KIA
            ' MOTORS.
            If CadenaMarcasCorregido(il).ToString() <> UserInfo.NombreMarcaVentas Then
                ' The same string is used both in the filter below and, upper-cased, as the
                ' displayed name, so the two always refer to the same list entry.
                Dim xMarcaCorregida As String = CadenaMarcasCorregido(il).ToString()
                ' Competitors are looked up by their list name, so a brand entered as KIA MOTORS
                ' needs source rows under that exact name. A brand with no source rows gets no
                ' output row at all.
                t1 = dsInicial.Tables(0).Select("marca = '" & Replace(xMarcaCorregida, "'", "''") & "'")
                ' A competitor that the query listed but that has no rows in dsInicial is dropped
                ' without notice. The two tables can then have fewer rows than the list has
                ' entries, so a row's index does not identify a brand by itself.
                If t1.Length > 0 Then
                    ' Each competitor gets a fresh row. dr is reused only as a variable.
                    dr = dtDatosCompletos.NewRow
                    ' Only the displayed name is upper-cased. The lookup above used the name as it
                    ' appears in the list.
                    dr("MarcaCompleto") = CadenaMarcasCorregido(il).ToString().ToUpper
                    ' This inner loop reads the competitor's source rows the same way the
                    ' own-brand loop does, and fills one output row from all of them.
                    For i = 0 To t1.Length - 1

                        ' This Select Case repeats the own-brand mapping case for case. The two
                        ' must stay identical, or the same source data would land in different
                        ' columns depending on whether the brand is the user's own.
                        Select Case t1(i)("radio").ToString()

                            ' a. DISTANCIA
                            Case "5"
                                ' As in the own-brand block, values are passed as text and
                                ' converted by the Double column, so competitor rows need numeric
                                ' source fields just the same.
                                dr("PorcenMerc5Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob5Completo") = t1(i)("por").ToString
                                dr("Merc5Completo") = t1(i)("mmes").ToString
                                dr("Pob5Completo") = t1(i)("población").ToString

                            Case "10"
                                dr("PorcenMerc10Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob10Completo") = t1(i)("por").ToString
                                dr("Merc10Completo") = t1(i)("mmes").ToString
                                dr("Pob10Completo") = t1(i)("población").ToString

                            Case "15"
                                dr("PorcenMerc15Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob15Completo") = t1(i)("por").ToString
                                dr("Merc15Completo") = t1(i)("mmes").ToString
                                dr("Pob15Completo") = t1(i)("población").ToString

                            Case "20"
                                dr("PorcenMerc20Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob20Completo") = t1(i)("por").ToString
                                dr("Merc20Completo") = t1(i)("mmes").ToString
                                dr("Pob20Completo") = t1(i)("población").ToString

                            Case "25"
                                dr("PorcenMerc25Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob25Completo") = t1(i)("por").ToString
                                dr("Merc25Completo") = t1(i)("mmes").ToString
                                dr("Pob25Completo") = t1(i)("población").ToString

                            Case "30"
                                dr("PorcenMerc30Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob30Completo") = t1(i)("por").ToString
                                dr("Merc30Completo") = t1(i)("mmes").ToString
                                dr("Pob30Completo") = t1(i)("población").ToString

                            Case "35"
                                dr("PorcenMerc35Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob35Completo") = t1(i)("por").ToString
                                dr("Merc35Completo") = t1(i)("mmes").ToString
                                dr("Pob35Completo") = t1(i)("población").ToString

                            Case "40"
                                dr("PorcenMerc40Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob40Completo") = t1(i)("por").ToString
                                dr("Merc40Completo") = t1(i)("mmes").ToString
                                dr("Pob40Completo") = t1(i)("población").ToString

                            Case "45"
                                dr("PorcenMerc45Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob45Completo") = t1(i)("por").ToString
                                dr("Merc45Completo") = t1(i)("mmes").ToString
                                dr("Pob45Completo") = t1(i)("población").ToString


                            Case "50"

                                dr("PorcenMerc50Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob50Completo") = t1(i)("por").ToString
                                dr("Merc50Completo") = t1(i)("mmes").ToString
                                dr("Pob50Completo") = t1(i)("población").ToString

                            Case "55"

                                dr("PorcenMerc55Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob55Completo") = t1(i)("por").ToString
                                dr("Merc55Completo") = t1(i)("mmes").ToString
                                dr("Pob55Completo") = t1(i)("población").ToString

                            ' 60 is the last numbered band for competitors too. A competitor radio
                            ' outside the listed values is dropped in the same way.
                            Case "60"

                                dr("PorcenMerc60Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPob60Completo") = t1(i)("por").ToString
                                dr("Merc60Completo") = t1(i)("mmes").ToString
                                dr("Pob60Completo") = t1(i)("población").ToString

                            ' Radio 9999 fills the Mas60 columns for competitors just as it does
                            ' for the own brand.
                            Case "9999"

                                dr("PorcenMercMas60Completo") = t1(i)("porMercado").ToString
                                dr("PorcenPobMas60Completo") = t1(i)("por").ToString
                                dr("MercMas60Completo") = t1(i)("mmes").ToString
                                dr("PobMas60Completo") = t1(i)("población").ToString
                        End Select

                    Next

                    ' A competitor row is added only when at least one source row was found for
                    ' it.
                    dtDatosCompletos.Rows.Add(dr)
                End If
            End If
        Next

        ' The raw table is added first, so it sits at index 0 of the result and the cumulative
        ' table at index 1.
        dsFinal.Tables.Add(dtDatosCompletos)

        ' --- 1. Calcular Porcentajes

        ' b. Crear estructura DataTable
        dtDatosCompletosPorcentajes.Columns.Add("MarcaCompleto", GetType(System.String))

        ' Column names match the first table. Within each band, though, the two percentages come
        ' before the two counts here, the reverse of the first table's order.
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc5Completo", GetType(System.Double))
        ' PorcenPob is a Double here too, but it holds a fraction of 1 rather than a value on the
        ' source's 0–100 scale.
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob5Completo", GetType(System.Double))
        ' The counts are String here because they hold FormatNumber output rather than numbers.
        dtDatosCompletosPorcentajes.Columns.Add("Merc5Completo", GetType(System.String))
        ' Because this column is a String, sorting on it orders the values as text, so "1,000"
        ' comes before "900".
        dtDatosCompletosPorcentajes.Columns.Add("Pob5Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc10Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob10Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc10Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob10Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc15Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob15Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc15Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob15Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc20Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob20Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc20Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob20Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc25Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob25Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc25Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob25Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc30Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob30Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc30Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob30Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc35Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob35Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc35Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob35Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc40Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob40Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc40Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob40Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc45Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob45Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc45Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob45Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc50Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob50Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc50Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob50Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc55Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob55Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc55Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("Pob55Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMerc60Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPob60Completo", GetType(System.Double))
        dtDatosCompletosPorcentajes.Columns.Add("Merc60Completo", GetType(System.String))
        ' Pob60 in this table is the population total for 5 through 60 km, held as text. The first
        ' table's Pob60 holds the 60 km band alone.
        dtDatosCompletosPorcentajes.Columns.Add("Pob60Completo", GetType(System.String))
        ' The Mas60 columns in this table hold the totals over all bands, not the beyond-60 band
        ' alone.
        dtDatosCompletosPorcentajes.Columns.Add("PorcenMercMas60Completo", GetType(System.Double))
        ' PorcenPobMas60 is the row's population percentage summed over all thirteen groups and
        ' then divided by 100.
        dtDatosCompletosPorcentajes.Columns.Add("PorcenPobMas60Completo", GetType(System.Double))
        ' In this table MercMas60 is display text for the count total across all bands. The first
        ' table's MercMas60 is a Double holding the beyond-60 count alone, so the same column name
        ' means different things in the two tables.
        dtDatosCompletosPorcentajes.Columns.Add("MercMas60Completo", GetType(System.String))
        dtDatosCompletosPorcentajes.Columns.Add("PobMas60Completo", GetType(System.String))

        ' One cumulative row is built per raw row, in the same order, so the two tables line up
        ' row by row. An empty raw table gives an empty cumulative table that still has its
        ' columns.
        For j As Integer = 0 To dtDatosCompletos.Rows.Count - 1
            ' A fresh row is created for each raw row, so cumulative row j always corresponds to
            ' raw row j.
            dr = dtDatosCompletosPorcentajes.NewRow

            ' The brand name is carried over unchanged from the raw row.
            dr("MarcaCompleto") = dtDatosCompletos.Rows(j)("MarcaCompleto").ToString()

            ' The 5 km band is not a sum. Its value is the raw percentage rounded to 2 decimals
            ' and then divided by 100, so 3.456 becomes 3.46 and is stored as 0.0346. A missing
            ' band gives 0 rather than DBNull, so every percentage cell in this table is a number.
            dr("PorcenMerc5Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)), 2) / 100
            dr("PorcenPob5Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)), 2) / 100
            ' Counts are summed as Doubles and turned into text by FormatNumber with 0 decimals,
            ' using the current culture's digit grouping. For example, 1550.6 becomes 1,551 under
            ' en-US grouping. Because they land in String columns, the Merc and Pob values of the
            ' second table are display text and no longer sort or add up as numbers.
            dr("Merc5Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")), 0)
            ' A missing population band becomes an Integer 0, and FormatNumber(0, 0) gives "0", so
            ' the cell shows a zero rather than staying empty.
            dr("Pob5Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")), 0)
            ' From the 10 km band on, each percentage is cumulative. It adds the raw percentages
            ' of every band from 5 up to this one, rounds the sum to 2 decimals on the 0–100
            ' scale, and only then divides by 100. For example, PorcenMerc5 12.341 plus
            ' PorcenMerc10 7.5 gives 19.841, which rounds to 19.84 and is stored as 0.1984.
            dr("PorcenMerc10Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)), 2) / 100
            ' The sum is rounded, not each term. With 0.004 at 5 km and 0.004 at 10 km, the 5 km
            ' cell is Round(0.004, 2) = 0, stored as 0, while this cell is Round(0.008, 2) = 0.01,
            ' stored as 0.0001. A cumulative value can therefore rise even when each band alone
            ' rounds to zero.
            dr("PorcenPob10Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)), 2) / 100
            ' IIf returns Object, so the DBNull branch yields an Integer 0 and the + is resolved
            ' at run time. With a Double on either side, the sum is a Double. Both IIf branches
            ' are always evaluated, and reading a DBNull field in the unused branch does not
            ' throw.
            dr("Merc10Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")), 0)
            ' When both bands are missing, both IIf calls return Integer 0, so the sum is an
            ' Integer 0, which still formats as "0".
            dr("Pob10Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")), 0)
            ' Every further band repeats this pattern with one more term. A band whose own value
            ' is missing still shows the running total of the earlier bands rather than a blank.
            dr("PorcenMerc15Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)), 2) / 100
            ' Each band's cumulative value is recomputed from the raw cells, not from the previous
            ' cumulative cell, so the rounding done for one band never feeds into the next.
            dr("PorcenPob15Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)), 2) / 100
            ' Merc5 of 100, Merc10 of 200.4 and a missing Merc15 add up to 300.4, which
            ' FormatNumber shows as "300".
            dr("Merc15Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")), 0)
            dr("Pob15Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")), 0)
            ' Nothing caps the sum. If the source percentages of the first four bands add up to
            ' more than 100, this cell holds a value above 1.
            dr("PorcenMerc20Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)), 2) / 100
            dr("PorcenPob20Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)), 2) / 100
            ' Each band's count text is formatted from its own unrounded sum. With 0.4 in each of
            ' the first four bands, the 15 km cell sums to about 1.2 and shows "1", while this
            ' cell sums to 1.6 and shows "2", so the step between two displayed cells need not
            ' equal any rounded band value.
            dr("Merc20Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")), 0)
            dr("Pob20Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")), 0)
            ' With no negative source values, each band adds one more non-negative term before
            ' rounding, and rounding keeps order, so a row's values never decrease from one band
            ' to the next.
            dr("PorcenMerc25Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)), 2) / 100
            dr("PorcenPob25Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)), 2) / 100
            dr("Merc25Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")), 0)
            dr("Pob25Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")), 0)
            ' Figures are never renormalised across brands here. Each row's cumulative share comes
            ' only from that brand's own percentages.
            dr("PorcenMerc30Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)), 2) / 100
            dr("PorcenPob30Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)), 2) / 100
            dr("Merc30Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")), 0)
            dr("Pob30Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")), 0)
            dr("PorcenMerc35Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)), 2) / 100
            dr("PorcenPob35Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)), 2) / 100
            dr("Merc35Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")), 0)
            dr("Pob35Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")), 0)
            ' Percentages stay numeric Double fractions, so unlike the counts in this table they
            ' can still be compared as numbers.
            dr("PorcenMerc40Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)), 2) / 100
            dr("PorcenPob40Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)), 2) / 100
            dr("Merc40Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")), 0)
            dr("Pob40Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")), 0)
            dr("PorcenMerc45Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc45Completo").ToString)), 2) / 100
            dr("PorcenPob45Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob45Completo").ToString)), 2) / 100
            dr("Merc45Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc45Completo")), 0)
            dr("Pob45Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob45Completo")), 0)
            dr("PorcenMerc50Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc50Completo").ToString)), 2) / 100
            dr("PorcenPob50Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob50Completo").ToString)), 2) / 100
            dr("Merc50Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc45Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc50Completo")), 0)
            dr("Pob50Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob45Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob50Completo")), 0)
            dr("PorcenMerc55Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc55Completo").ToString)), 2) / 100
            dr("PorcenPob55Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob55Completo").ToString)), 2) / 100
            dr("Merc55Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc45Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc50Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc55Completo")), 0)
            dr("Pob55Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob45Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob50Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob55Completo")), 0)
            ' The 60 km value leaves out radio 9999, so before rounding the gap between this cell
            ' and the Mas60 cell is the beyond-60 percentage. For example, a cumulative 95.3 here
            ' gives 0.953, and adding a 9999 share of 4.7 brings the Mas60 sum to 100, stored as
            ' 1.
            dr("PorcenMerc60Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc55Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc60Completo").ToString)), 2) / 100
            dr("PorcenPob60Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob55Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob60Completo").ToString)), 2) / 100
            ' Twelve terms are summed here, one per numbered band, with radio 9999 still left out.
            dr("Merc60Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc45Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc50Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc55Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc60Completo")), 0)
            ' As with the other counts, a row missing all twelve numbered population bands shows
            ' "0" here.
            dr("Pob60Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob45Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob50Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob55Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob60Completo")), 0)
            ' The Mas60 percentage adds every band including radio 9999, so it is the row's
            ' overall total across all distances. If a row's source percentages add up to 100, it
            ' comes out as exactly 1.
            dr("PorcenMercMas60Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc55Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMerc60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMerc60Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenMercMas60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenMercMas60Completo").ToString)), 2) / 100
            ' This adds the beyond-60 population share to the twelve numbered bands. When all
            ' thirteen are missing, the result is 0.
            dr("PorcenPobMas60Completo") = Math.Round(System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob5Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob10Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob15Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob20Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob25Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob30Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob35Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob40Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob45Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob50Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob55Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPob60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPob60Completo").ToString)) + System.Convert.ToDouble(IIf(dtDatosCompletos.Rows(j)("PorcenPobMas60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PorcenPobMas60Completo").ToString)), 2) / 100
            ' The counts work the same way. MercMas60 and PobMas60 here are the row's totals
            ' across all bands, not the beyond-60 figure alone. That single-band value stays only
            ' in the first table.
            dr("MercMas60Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Merc5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc5Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc10Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc15Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc20Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc25Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc30Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc35Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc40Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc45Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc50Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc55Completo")) + IIf(dtDatosCompletos.Rows(j)("Merc60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Merc60Completo")) + IIf(dtDatosCompletos.Rows(j)("MercMas60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("MercMas60Completo")), 0)
            ' A population of 1,000 in each of the twelve numbered bands plus 500 beyond 60 gives
            ' 12,500, shown as "12,500" under en-US grouping. The first table's PobMas60 for the
            ' same row still holds 500.
            dr("PobMas60Completo") = FormatNumber(IIf(dtDatosCompletos.Rows(j)("Pob5Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob5Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob10Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob10Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob15Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob15Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob20Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob20Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob25Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob25Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob30Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob30Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob35Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob35Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob40Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob40Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob45Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob45Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob50Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob50Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob55Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob55Completo")) + IIf(dtDatosCompletos.Rows(j)("Pob60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("Pob60Completo")) + IIf(dtDatosCompletos.Rows(j)("PobMas60Completo") Is System.DBNull.Value, 0, dtDatosCompletos.Rows(j)("PobMas60Completo")), 0)
            ' The row is added only after every band has been computed from the same raw row.
            dtDatosCompletosPorcentajes.Rows.Add(dr)
        Next
        ' The cumulative table is added only after every row is built. If any row throws, the
        ' method exits with the exception and returns no DataSet.
        dsFinal.Tables.Add(dtDatosCompletosPorcentajes)

        '--------------------------------------------------------

        ConstruirTablaFinal_DatosCompletos = dsFinal
    End Function

#End Region

End Class
