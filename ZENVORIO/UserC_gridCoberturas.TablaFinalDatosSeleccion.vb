Imports PELRAVEL_Base
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class UserC_gridCoberturas
	Inherits System.Windows.Forms.UserControl

#Region "Construcción DataSets Finales Explotación..."
	''' <summary>
	''' Builds the two tables behind the coverage grid from dsInicial, whose first table must
	''' hold one row per brand and distance band with the columns marca, radio, porMercado, por,
	''' mmes and población. The returned DataSet holds two unnamed tables, so callers reach them
	''' by position: index 0 holds each band's own values as read, and index 1 holds the running
	''' totals from the first band outward, ready for display. There is one row per brand in
	''' both tables, in the same order: the sales brand first, then the permitted competitors. A
	''' brand with no rows in dsInicial gets no row at all, so the row count can be lower than
	''' the number of brands.
	''' </summary>
	Private Function ConstruirTablaFinal_DatosSeleccion(ByVal dsInicial As DataSet) As DataSet
		' dsReturn receives dt1 and then dt2 at the end of the method. That add order is what puts
		' the per-band table at index 0 and the totals table at index 1, so swapping the two Add
		' calls would swap what callers read at each index.
		Dim dsReturn As New DataSet
		' dt1 is filled completely, for the sales brand and every competitor, before any total is
		' computed, because the totals loop reads its rows by position.
		Dim dt1 As New DataTable
		' dt2 gets exactly one row per dt1 row, built in a single pass over dt1, so it is empty
		' when dt1 is empty. A dsInicial with no matching brand yields a result that has two
		' tables and no rows.
		Dim dt2 As New DataTable
		' Lists the competitor brands this user may see. These are the brands in the coverage
		' table, other than the user's own sales brand, that also appear in the per-user brand
		' list for the same user, credentials, product and database. Every embedded value has
		' its single quotes doubled so that it stays inside its SQL string literal. "order by
		' 1" sorts the names alphabetically, and that order carries through to the competitor
		' rows of both output tables.
		Dim dsDatosMarcasCompetencia As DataSet = PELRAVEL_Base.WebDs.MyReader(String.Concat("Select distinct g.marca ", _
																					   " from dbo.Cobertura_Marcas_GeoRedes g,administracionOnline.dbo.usrMarcasCompetenciaOnline m ", _
																					   " where g.MARCA <> '", Replace(UserInfo.NombreMarcaVentas, "'", "''"), "' and g.MARCA=m.MARCA ", _
																					   " and m.iduser='", Replace(UserInfo.IdUser, "'", "''"), "' ", _
																					   " and m.passuser='", Replace(UserInfo.PassUser, "'", "''"), "' ", _
																					   " and m.Product='", Replace(UserInfo.Product, "'", "''"), "' ", _
																					   " and m.BbDd='", Replace(UserInfo.DataBase, "'", "''"), "' ", _
																					   " order by 1 "), True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
		' Collects the same brands as listamarcas in the same order, but as one string of
		' single-quoted names joined by commas. For a sales brand X and competitors A and B it
		' ends as 'X','A','B'.
		Dim listaMarcasFinal = ""
		' Holds the plain brand names in processing order. Index 0 is always the sales brand,
		' possibly in its longer form, followed by the competitors in the alphabetical order of
		' the query. The competitor loop further down walks this list, so its order becomes the
		' row order of both output tables.
		Dim listamarcas As New List(Of String)
		' The sales brand goes first in listamarcas. One brand name is swapped for a fixed
		' longer form, and the same swap is applied to competitor names below, so both sources
		' use the same spelling.
		Select Case UserInfo.NombreMarcaVentas
			' Only this one value is swapped; every other sales brand name falls to Case Else and
			' is kept unchanged.
			Case "KIA"
				' Appends the longer form already wrapped in single quotes. listaMarcasFinal is
				' still empty at this point, so this entry opens the list with no leading comma.
				listaMarcasFinal = String.Concat(listaMarcasFinal, "'KIA MOTORS'")
				' listamarcas gets the same longer form, without the surrounding quotes, as its
				' first entry.
				listamarcas.Add("KIA MOTORS")
			Case Else
				' Any other sales brand is wrapped in single quotes as stored in UserInfo.
				' listaMarcasFinal was empty, so the result is just the quoted name with no
				' separator.
				listaMarcasFinal = String.Concat(listaMarcasFinal, "'", UserInfo.NombreMarcaVentas, "'")
				' The unquoted name becomes listamarcas(0). This is the exact text that the
				' competitor loop compares against UserInfo.NombreMarcaVentas, so that loop skips
				' this entry.
				listamarcas.Add(UserInfo.NombreMarcaVentas)
		End Select
		' The loop reads the query result from the table named "Table"; this name and the
		' table name passed to MyReader above must stay the same. If the query returns no
		' rows, only the sales brand is processed.
		For i = 0 To dsDatosMarcasCompetencia.Tables("Table").Rows.Count - 1
			' Both branches of the sales-brand Select Case leave at least a quoted name in
			' listaMarcasFinal, so this test always passes inside the loop. Every competitor is
			' therefore preceded by a comma, giving 'X','A' rather than 'X''A'.
			If listaMarcasFinal.Length > 0 Then
				' The separator is added before each new name and never after one, so the string
				' never ends with a trailing comma.
				listaMarcasFinal = String.Concat(listaMarcasFinal, ",")
			End If
			' Reads the competitor name once as text for the Select Case test. The query selects
			' distinct values of marca, so each name it returns appears only once in this loop.
			Dim valor = dsDatosMarcasCompetencia.Tables("Table").Rows(i).Item("marca").ToString
			' Applies the same renaming as for the sales brand, so a competitor name matches
			' the way it is spelled elsewhere in listamarcas.
			Select Case valor
				' When a competitor name equals the one name that was swapped for the sales brand,
				' the longer form is used for it too.
				Case "KIA"
					' listaMarcasFinal is extended with the longer form, after the comma that was
					' added above.
					listaMarcasFinal = String.Concat(listaMarcasFinal, "'KIA MOTORS'")
					' The longer form is what the band lookup later uses to filter dsInicial for
					' this competitor. dsInicial must therefore spell that brand in the longer
					' form, or none of its bands will be found.
					listamarcas.Add("KIA MOTORS")
				' Every other competitor name is used exactly as the query returned it.
				Case Else
					' Rereads the same cell instead of using valor. The text is identical, so
					' listaMarcasFinal gets the name in quotes after the comma.
					listaMarcasFinal = String.Concat(listaMarcasFinal, "'", dsDatosMarcasCompetencia.Tables("Table").Rows(i).Item("marca").ToString, "'")
					' The name added here is the one used later in the dsInicial filter and, after
					' upper-casing, in the MarcaSeleccion column.
					listamarcas.Add(dsDatosMarcasCompetencia.Tables("Table").Rows(i).Item("marca").ToString)
			End Select
		Next

		' The per-band table has one group of four values for each of the twelve 5 km bands (5
		' to 60), plus a group for the band beyond 60. Band columns stay DBNull when dsInicial
		' has no row for that band. The totals step below relies on that and counts a DBNull
		' as 0.
		dt1.Columns.Add("MarcaSeleccion", GetType(String))
		' Each dt1 group has four columns in this order: market count, population, market percent,
		' population percent. Merc5 receives mmes from the row whose radio is "5", and its dt2
		' namesake holds the same number as formatted text.
		dt1.Columns.Add("Merc5Seleccion", GetType(Double))
		' Pob5 receives the población column of the radio "5" row. Because the column is Double,
		' it keeps fractional values as given; rounding to whole numbers happens only in dt2.
		dt1.Columns.Add("Pob5Seleccion", GetType(Double))
		' PorcenMerc5 receives porMercado at the scale read from dsInicial. Only dt2 divides it by
		' 100, so 12.5 here becomes 0.125 there.
		dt1.Columns.Add("PorcenMerc5Seleccion", GetType(Double))
		' PorcenPob5 receives the por column. Unlike in dt2, all four columns of a group are
		' Double here, so dt1 values can be added directly.
		dt1.Columns.Add("PorcenPob5Seleccion", GetType(Double))
		' The 10 km group starts here with the same four-column layout. Column positions advance
		' by four per band: Merc5 is at index 1, Merc10 at index 5, Merc15 at index 9 and so on.
		dt1.Columns.Add("Merc10Seleccion", GetType(Double))
		dt1.Columns.Add("Pob10Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc10Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob10Seleccion", GetType(Double))
		' The 15 km values come from the row whose radio is "15". In dt1 they are that band alone
		' and are not added to the 5 and 10 km values.
		dt1.Columns.Add("Merc15Seleccion", GetType(Double))
		dt1.Columns.Add("Pob15Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc15Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob15Seleccion", GetType(Double))
		' The 20 km group is the fourth band, so its Merc column sits at index 13.
		dt1.Columns.Add("Merc20Seleccion", GetType(Double))
		dt1.Columns.Add("Pob20Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc20Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob20Seleccion", GetType(Double))
		dt1.Columns.Add("Merc25Seleccion", GetType(Double))
		dt1.Columns.Add("Pob25Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc25Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob25Seleccion", GetType(Double))
		dt1.Columns.Add("Merc30Seleccion", GetType(Double))
		dt1.Columns.Add("Pob30Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc30Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob30Seleccion", GetType(Double))
		dt1.Columns.Add("Merc35Seleccion", GetType(Double))
		dt1.Columns.Add("Pob35Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc35Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob35Seleccion", GetType(Double))
		' The 40 km group is the eighth band, so its Merc column sits at index 29.
		dt1.Columns.Add("Merc40Seleccion", GetType(Double))
		dt1.Columns.Add("Pob40Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc40Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob40Seleccion", GetType(Double))
		dt1.Columns.Add("Merc45Seleccion", GetType(Double))
		dt1.Columns.Add("Pob45Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc45Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob45Seleccion", GetType(Double))
		dt1.Columns.Add("Merc50Seleccion", GetType(Double))
		dt1.Columns.Add("Pob50Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc50Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob50Seleccion", GetType(Double))
		dt1.Columns.Add("Merc55Seleccion", GetType(Double))
		dt1.Columns.Add("Pob55Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc55Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob55Seleccion", GetType(Double))
		' 60 km is the last numbered band. A radio such as "65" has no group and no Case, so data
		' beyond 60 km is kept only when it carries radio "9999".
		dt1.Columns.Add("Merc60Seleccion", GetType(Double))
		dt1.Columns.Add("Pob60Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMerc60Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenPob60Seleccion", GetType(Double))
		' MercMas60 sits at index 49 and starts the last group, filled from the radio "9999" row.
		' In dt1 it holds only the values beyond 60 km.
		dt1.Columns.Add("MercMas60Seleccion", GetType(Double))
		dt1.Columns.Add("PobMas60Seleccion", GetType(Double))
		dt1.Columns.Add("PorcenMercMas60Seleccion", GetType(Double))
		' PorcenPobMas60 closes dt1 at index 52, giving 53 columns: the brand name plus 13 groups
		' of four.
		dt1.Columns.Add("PorcenPobMas60Seleccion", GetType(Double))

		' Looks up the sales brand's rows by UserInfo.NombreMarcaVentas as it is stored, not
		' by the renamed form in listamarcas. Single quotes are doubled because
		' DataTable.Select parses its argument as a filter expression, and an unescaped
		' apostrophe in a brand name would end the string literal early.
		Dim selectMarcas = dsInicial.Tables(0).Select(String.Concat("marca = '", Replace(UserInfo.NombreMarcaVentas, "'", "''"), "'"))
		' The sales brand row is added only when dsInicial has data for it. Otherwise the
		' first row of the output is the first competitor.
		If selectMarcas.Length > 0 Then
			' A new row takes dt1's columns but is not part of the table until Rows.Add further
			' down. Partly filled rows are therefore never seen by the totals loop.
			Dim dr1 = dt1.NewRow
			' The sales brand keeps the casing found in dsInicial, while competitors are
			' upper-cased further down.
			dr1("MarcaSeleccion") = selectMarcas(0).Item("marca").ToString
			' Each matching row holds one band, identified by its "radio" value as text. A
			' radio value not listed here is ignored. If two rows share the same radio, the
			' later one overwrites the earlier. Values are assigned as strings and converted
			' to Double by the Double columns of dt1.
			For i = 0 To selectMarcas.Length - 1
				' The comparison is on text, so a radio stored as "5.0" or " 5" would match no
				' case and that band would stay empty.
				Select Case selectMarcas(i).Item("radio").ToString
					' Every case uses the same source-to-target mapping: porMercado goes to
					' PorcenMerc, por to PorcenPob, mmes to Merc and población to Pob. The source
					' columns are read by name, so dsInicial must use these exact names, including
					' the accented población; a missing column makes Item throw.
					Case "5"
						dr1("PorcenMerc5Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob5Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc5Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob5Seleccion") = selectMarcas(i).Item("población").ToString
					Case "10"
						dr1("PorcenMerc10Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob10Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc10Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob10Seleccion") = selectMarcas(i).Item("población").ToString
					Case "15"
						dr1("PorcenMerc15Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob15Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc15Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob15Seleccion") = selectMarcas(i).Item("población").ToString
					Case "20"
						dr1("PorcenMerc20Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob20Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc20Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob20Seleccion") = selectMarcas(i).Item("población").ToString
					Case "25"
						dr1("PorcenMerc25Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob25Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc25Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob25Seleccion") = selectMarcas(i).Item("población").ToString
					Case "30"
						dr1("PorcenMerc30Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob30Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc30Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob30Seleccion") = selectMarcas(i).Item("población").ToString
					Case "35"
						dr1("PorcenMerc35Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob35Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc35Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob35Seleccion") = selectMarcas(i).Item("población").ToString
					Case "40"
						dr1("PorcenMerc40Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob40Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc40Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob40Seleccion") = selectMarcas(i).Item("población").ToString
					Case "45"
						dr1("PorcenMerc45Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob45Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc45Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob45Seleccion") = selectMarcas(i).Item("población").ToString
					Case "50"
						dr1("PorcenMerc50Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob50Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc50Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob50Seleccion") = selectMarcas(i).Item("población").ToString
					Case "55"
						dr1("PorcenMerc55Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob55Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc55Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob55Seleccion") = selectMarcas(i).Item("población").ToString
					' 60 is the last numbered case. A "9999" row is caught by the next case, and
					' any other radio leaves the Select Case without effect.
					Case "60"
						dr1("PorcenMerc60Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPob60Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("Merc60Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("Pob60Seleccion") = selectMarcas(i).Item("población").ToString
					' Radio "9999" marks the band beyond 60 km, which is stored in the Mas60
					' columns.
					Case "9999"
						dr1("PorcenMercMas60Seleccion") = selectMarcas(i).Item("porMercado").ToString
						dr1("PorcenPobMas60Seleccion") = selectMarcas(i).Item("por").ToString
						dr1("MercMas60Seleccion") = selectMarcas(i).Item("mmes").ToString
						dr1("PobMas60Seleccion") = selectMarcas(i).Item("población").ToString
				End Select
			Next
			' The sales brand's row is added before any competitor row, so it comes first in
			' both tables.
			dt1.Rows.Add(dr1)
		End If

		' Visits the competitors in query order. The first listamarcas entry is the sales
		' brand, which was handled above.
		For k = 0 To listamarcas.Count - 1
			' Skips any entry equal to UserInfo.NombreMarcaVentas so the sales brand, already
			' added above, is not added a second time.
			If listamarcas(k).ToString <> UserInfo.NombreMarcaVentas Then
				' The filter follows DataTable.Select rules, which compare text case-insensitively
				' while the table's CaseSensitive is false, its default. In that case a brand
				' stored as "Abc" still matches "ABC".
				Dim nombreMarca = listamarcas(k).ToString
				' Single quotes are doubled here for the same reason as in the sales-brand
				' lookup: a brand name containing an apostrophe must not break the Select
				' filter expression.
				Dim drmarca = dsInicial.Tables(0).Select(String.Concat("marca = '", Replace(nombreMarca, "'", "''"), "'"))
				' A permitted competitor with no rows in dsInicial is left out, rather than
				' shown with empty bands.
				If drmarca.Length > 0 Then
					' Declared with an initializer inside the loop, so every competitor starts
					' from a brand-new row and no band value carries over from the previous
					' competitor.
					Dim dr1 = dt1.NewRow
					' Competitor names are upper-cased for display. The band lookup above uses
					' the name as returned by the query.
					dr1("MarcaSeleccion") = listamarcas(k).ToString.ToUpper
					' The band mapping is the same as for the sales brand: radio "5" to "60"
					' go to their own columns, "9999" goes to Mas60, other values are dropped,
					' and a later duplicate wins.
					For i = 0 To drmarca.Length - 1
						Select Case drmarca(i).Item("radio").ToString
							' A competitor with only some bands, for instance radio "5" and "15",
							' ends with its 10 km group still DBNull. dt2 counts that as 0, so its
							' 10 km total equals its 5 km total.
							Case "5"
								dr1("PorcenMerc5Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob5Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc5Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob5Seleccion") = drmarca(i).Item("población").ToString
							Case "10"
								dr1("PorcenMerc10Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob10Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc10Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob10Seleccion") = drmarca(i).Item("población").ToString
							Case "15"
								dr1("PorcenMerc15Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob15Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc15Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob15Seleccion") = drmarca(i).Item("población").ToString
							Case "20"
								dr1("PorcenMerc20Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob20Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc20Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob20Seleccion") = drmarca(i).Item("población").ToString
							Case "25"
								dr1("PorcenMerc25Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob25Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc25Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob25Seleccion") = drmarca(i).Item("población").ToString
							Case "30"
								dr1("PorcenMerc30Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob30Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc30Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob30Seleccion") = drmarca(i).Item("población").ToString
							Case "35"
								dr1("PorcenMerc35Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob35Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc35Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob35Seleccion") = drmarca(i).Item("población").ToString
							Case "40"
								dr1("PorcenMerc40Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob40Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc40Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob40Seleccion") = drmarca(i).Item("población").ToString
							Case "45"
								dr1("PorcenMerc45Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob45Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc45Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob45Seleccion") = drmarca(i).Item("población").ToString
							Case "50"
								dr1("PorcenMerc50Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob50Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc50Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob50Seleccion") = drmarca(i).Item("población").ToString
							Case "55"
								dr1("PorcenMerc55Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob55Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc55Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob55Seleccion") = drmarca(i).Item("población").ToString
							Case "60"
								dr1("PorcenMerc60Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPob60Seleccion") = drmarca(i).Item("por").ToString
								dr1("Merc60Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("Pob60Seleccion") = drmarca(i).Item("población").ToString
							' As for the sales brand, a competitor's "9999" row fills the Mas60
							' group, which dt2 adds last into the grand total.
							Case "9999"
								dr1("PorcenMercMas60Seleccion") = drmarca(i).Item("porMercado").ToString
								dr1("PorcenPobMas60Seleccion") = drmarca(i).Item("por").ToString
								dr1("MercMas60Seleccion") = drmarca(i).Item("mmes").ToString
								dr1("PobMas60Seleccion") = drmarca(i).Item("población").ToString
						End Select
					Next
					' The row is added only after all of this competitor's band rows are mapped.
					' Its position follows listamarcas, so competitors appear after the sales
					' brand in the query's alphabetical order.
					dt1.Rows.Add(dr1)
				End If
			End If
		Next

		' The per-band table goes in as the first table (index 0) of the result.
		dsReturn.Tables.Add(dt1)

		' The totals table follows the same band order as dt1, but the market and population
		' columns are String. They hold numbers already formatted for display, so any numeric
		' use such as sorting, summing or exporting must parse them back. The percentage
		' columns stay Double so the grid can apply its own percent format.
		dt2.Columns.Add("MarcaSeleccion", GetType(String))
		' dt2 orders each group as market percent, population percent, market count, population
		' count. This differs from dt1's count-first order, so code that reads either table by
		' column position must use that table's own order.
		dt2.Columns.Add("PorcenMerc5Seleccion", GetType(Double))
		' Holds the 5 km population percent as a fraction: a dt1 value of 33.3 becomes 0.333.
		dt2.Columns.Add("PorcenPob5Seleccion", GetType(Double))
		' Merc5 in dt2 is text such as "1,250". A grid sorting it as text would place "900" after
		' "1,250".
		dt2.Columns.Add("Merc5Seleccion", GetType(String))
		' Pob5 is also text, and an empty band shows "0" rather than a blank cell.
		dt2.Columns.Add("Pob5Seleccion", GetType(String))
		' From 10 km on, the percent columns hold cumulative fractions. With non-negative inputs,
		' these never decrease from one band to the next.
		dt2.Columns.Add("PorcenMerc10Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob10Seleccion", GetType(Double))
		dt2.Columns.Add("Merc10Seleccion", GetType(String))
		dt2.Columns.Add("Pob10Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc15Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob15Seleccion", GetType(Double))
		dt2.Columns.Add("Merc15Seleccion", GetType(String))
		dt2.Columns.Add("Pob15Seleccion", GetType(String))
		' The 20 km percent columns hold the total from 5 to 20 km, not the 20 km band alone as
		' dt1's PorcenMerc20 does.
		dt2.Columns.Add("PorcenMerc20Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob20Seleccion", GetType(Double))
		dt2.Columns.Add("Merc20Seleccion", GetType(String))
		dt2.Columns.Add("Pob20Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc25Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob25Seleccion", GetType(Double))
		dt2.Columns.Add("Merc25Seleccion", GetType(String))
		dt2.Columns.Add("Pob25Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc30Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob30Seleccion", GetType(Double))
		dt2.Columns.Add("Merc30Seleccion", GetType(String))
		dt2.Columns.Add("Pob30Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc35Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob35Seleccion", GetType(Double))
		dt2.Columns.Add("Merc35Seleccion", GetType(String))
		dt2.Columns.Add("Pob35Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc40Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob40Seleccion", GetType(Double))
		dt2.Columns.Add("Merc40Seleccion", GetType(String))
		dt2.Columns.Add("Pob40Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc45Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob45Seleccion", GetType(Double))
		dt2.Columns.Add("Merc45Seleccion", GetType(String))
		dt2.Columns.Add("Pob45Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc50Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob50Seleccion", GetType(Double))
		dt2.Columns.Add("Merc50Seleccion", GetType(String))
		dt2.Columns.Add("Pob50Seleccion", GetType(String))
		dt2.Columns.Add("PorcenMerc55Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob55Seleccion", GetType(Double))
		dt2.Columns.Add("Merc55Seleccion", GetType(String))
		dt2.Columns.Add("Pob55Seleccion", GetType(String))
		' The 60 km totals include the twelve numbered bands but not the beyond-60 band.
		dt2.Columns.Add("PorcenMerc60Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPob60Seleccion", GetType(Double))
		dt2.Columns.Add("Merc60Seleccion", GetType(String))
		dt2.Columns.Add("Pob60Seleccion", GetType(String))
		' The Mas60 percent columns hold the grand totals, the only totals that include the radio
		' "9999" band.
		dt2.Columns.Add("PorcenMercMas60Seleccion", GetType(Double))
		dt2.Columns.Add("PorcenPobMas60Seleccion", GetType(Double))
		dt2.Columns.Add("MercMas60Seleccion", GetType(String))
		' PobMas60 ends dt2 at index 52. Both tables therefore have 53 columns with the same
		' names, in a different order within each group.
		dt2.Columns.Add("PobMas60Seleccion", GetType(String))

		' Each total row is built from the dt1 row at the same position, so the two tables
		' stay in the same brand order.
		For i = 0 To dt1.Rows.Count - 1
			' Each dr2 is filled completely before Rows.Add, so dt2 never contains half-built
			' rows.
			Dim dr2 = dt2.NewRow

			' The name is copied from dt1, so the sales brand keeps its dsInicial casing,
			' competitors stay upper-case, and both tables match row for row.
			dr2("MarcaSeleccion") = dt1.Rows(i).Item("MarcaSeleccion").ToString
			dr2("PorcenMerc5Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)), 2) / 100
			' The same single-band rule applies to the population percent: 7.004 rounds to 7.00
			' and is stored as 0.07. Rounding comes before the division, so the stored fraction
			' keeps up to four decimals.
			dr2("PorcenPob5Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)), 2) / 100
			' Market and population counts are formatted with FormatNumber to whole numbers,
			' using the current culture's digit grouping. The result is text, not a number.
			dr2("Merc5Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")), 0)
			' A lone term needs no addition. FormatNumber receives the boxed Double, or the
			' Integer 0 from IIf, and returns text rounded to a whole number: 25432.7 becomes
			' "25,433" in a culture that groups with commas, and an empty band becomes "0".
			dr2("Pob5Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")), 0)
			' From here on, each band holds the running total of its own band and all nearer
			' bands. For example, PorcenMerc5 = 10.5 and PorcenMerc10 = 4.25 give a 10 km
			' value of 14.75, stored as 0.1475. Rounding is applied once to the running sum,
			' not to each band, so rounding errors do not build up from band to band.
			dr2("PorcenMerc10Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)), 2) / 100
			' Adds the 5 and 10 km population percents before rounding: 20.111 + 15.222 = 35.333,
			' which rounds to 35.33 and is stored as 0.3533.
			dr2("PorcenPob10Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)), 2) / 100
			' The counts add up in the same running way. For example, Merc5 = 100, Merc10 = 50
			' and an empty Merc15 give "100", "150" and "150" for those three bands. IIf
			' returns Object, so this addition is late-bound. That needs Option Strict Off,
			' and it yields a Double before FormatNumber.
			dr2("Merc10Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")), 0)
			' Adds the 5 and 10 km counts and then formats the sum: 1200.4 + 800.3 = 2000.7, which
			' shows as "2,001" with comma grouping. The parts are not rounded first, so 0.4 + 0.4
			' gives "1", not "0".
			dr2("Pob10Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")), 0)
			' Every later band repeats the full sum from the 5 km band onward. Adding a new
			' band means adding its term to every total after it, for both percentages and
			' counts.
			dr2("PorcenMerc15Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)), 2) / 100
			' There are three terms now. An empty 10 km band adds 0, so 5 + empty + 2.5 = 7.5,
			' stored as 0.075.
			dr2("PorcenPob15Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)), 2) / 100
			' Market count to 15 km: 300 + empty + 45 = 345, shown as "345". When all three bands
			' are empty, the late-bound sum stays Integer 0 and shows "0".
			dr2("Merc15Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")), 0)
			' Population to 15 km is formatted with the current culture: 1,000,000 + 400,000 +
			' 100,000 shows as "1,500,000" with comma grouping and as "1.500.000" where periods
			' group digits.
			dr2("Pob15Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")), 0)
			' Rounding the running sum rather than each band can make a total differ from the sum
			' of the shown band values. A value of 10.004 in each of the four bands gives 40.016,
			' which rounds to 40.02 and is stored as 0.4002, while each band alone would round to
			' 10.00.
			dr2("PorcenMerc20Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)), 2) / 100
			' Population percent to 20 km: 25 + 25 + 25 + 24.999 = 99.999, which rounds to 100.00
			' and is stored as 1, so a total can reach 1 before the last band.
			dr2("PorcenPob20Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)), 2) / 100
			' Each IIf yields either the Double in the cell or the Integer 0, and late binding
			' widens Integer plus Double to Double. For example, 100 + 50 + empty + 25.4 = 175.4,
			' shown as "175".
			dr2("Merc20Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")), 0)
			' Values are added as they come, so a negative band lowers the running total: 500 +
			' 500 + (-100) + empty shows "900".
			dr2("Pob20Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")), 0)
			' Market percent to 25 km adds the five bands from 5 to 25 km. Bands of 2, 4, 6, 8 and
			' 10 sum to 30, stored as 0.3.
			dr2("PorcenMerc25Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)), 2) / 100
			' Population percent to 25 km has five terms, and each empty band adds 0. For example,
			' 12.5 at 5 km and 12.5 at 25 km with nothing in between give 0.25.
			dr2("PorcenPob25Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)), 2) / 100
			' dr2's 20 km value is already text, so this total is rebuilt from the five dt1 bands
			' rather than from the previous total.
			dr2("Merc25Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")), 0)
			' Population to 25 km: 1,000 in each of the five bands gives "5,000".
			dr2("Pob25Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")), 0)
			' Market percent to 30 km adds six bands. Five bands of 5 plus 5.551 give 30.551,
			' which rounds to 30.55 and is stored as 0.3055.
			dr2("PorcenMerc30Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)), 2) / 100
			' Population percent to 30 km has six terms. The Mas60 band is not part of it; only
			' the grand total at Mas60 adds that band.
			dr2("PorcenPob30Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)), 2) / 100
			' Market count to 30 km adds six bands, so 100 in each reads "600". If only the 30 km
			' band holds 100, all earlier totals show "0" and this one shows "100".
			dr2("Merc30Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")), 0)
			' Population to 30 km has six terms formatted to a whole number: 10.3 in each band
			' adds to 61.8 and shows "62".
			dr2("Pob30Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")), 0)
			' Market percent to 35 km adds seven bands. A value of 3.3333 in each gives 23.3331,
			' which is stored as 0.2333.
			dr2("PorcenMerc35Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)), 2) / 100
			' Population percent to 35 km has seven terms. A dt1 row whose bands are all empty
			' still gets 0 here, not DBNull.
			dr2("PorcenPob35Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)), 2) / 100
			' Market count to 35 km adds seven bands. For example, 10, 20, 30, 40, 50, 60 and 70
			' sum to 280, shown as "280".
			dr2("Merc35Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")), 0)
			' Population to 35 km adds seven bands as Double and formats the result once, so no
			' rounding happens between bands.
			dr2("Pob35Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")), 0)
			' Market percent to 40 km adds eight bands. With 12.5 in each of them, the total
			' reaches 100 and is stored as 1.
			dr2("PorcenMerc40Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)), 2) / 100
			dr2("PorcenPob40Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)), 2) / 100
			' Market count to 40 km adds eight bands, so 1,000 in each gives "8,000".
			dr2("Merc40Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")), 0)
			' Population to 40 km has eight terms. As in every count total, an empty band adds
			' Integer 0 and leaves the result unchanged.
			dr2("Pob40Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")), 0)
			' Market percent to 45 km adds nine bands. A value of 11.111 in each gives 99.999,
			' which rounds to 100.00 and is stored as 1.
			dr2("PorcenMerc45Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc45Seleccion").ToString)), 2) / 100
			' Population percent to 45 km has nine terms, added in dt1's band order from 5 km
			' outward.
			dr2("PorcenPob45Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob45Seleccion").ToString)), 2) / 100
			' Market count to 45 km adds nine bands, so 50 in each gives "450".
			dr2("Merc45Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")) + IIf(dt1.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc45Seleccion")), 0)
			' Population to 45 km has nine terms added left to right. A value of 123.4 in each
			' band sums to 1110.6, shown as "1,111".
			dr2("Pob45Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")) + IIf(dt1.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob45Seleccion")), 0)
			' Market percent to 50 km adds ten bands. A value of 9.999 in each gives 99.99, which
			' is stored as 0.9999.
			dr2("PorcenMerc50Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc50Seleccion").ToString)), 2) / 100
			' Population percent to 50 km has ten terms. A missing 50 km band leaves this value
			' equal to the 45 km total.
			dr2("PorcenPob50Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob50Seleccion").ToString)), 2) / 100
			' Market count to 50 km adds ten bands, so 25 in each gives "250".
			dr2("Merc50Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")) + IIf(dt1.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc45Seleccion")) + IIf(dt1.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc50Seleccion")), 0)
			' Population to 50 km has ten terms, and large sums keep their grouping: 2,500,000 per
			' band shows "25,000,000".
			dr2("Pob50Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")) + IIf(dt1.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob45Seleccion")) + IIf(dt1.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob50Seleccion")), 0)
			' Market percent to 55 km adds eleven bands. A value of 9.09 in each gives 99.99,
			' which is stored as 0.9999.
			dr2("PorcenMerc55Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc55Seleccion").ToString)), 2) / 100
			' Population percent to 55 km has eleven terms. If dsInicial lacks both the 50 and 55
			' km rows, this value equals the 45 km total.
			dr2("PorcenPob55Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob55Seleccion").ToString)), 2) / 100
			' Market count to 55 km adds eleven bands, so 10 in each shows "110".
			dr2("Merc55Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")) + IIf(dt1.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc45Seleccion")) + IIf(dt1.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc50Seleccion")) + IIf(dt1.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc55Seleccion")), 0)
			' Population to 55 km has eleven terms and is again built from dt1 rather than from
			' any earlier dr2 column.
			dr2("Pob55Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")) + IIf(dt1.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob45Seleccion")) + IIf(dt1.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob50Seleccion")) + IIf(dt1.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob55Seleccion")), 0)
			' Market percent to 60 km adds all twelve numbered bands but not the beyond-60 band.
			' With 8 in each band the sum is 96, stored as 0.96, and the grand total below adds
			' the remaining Mas60 share.
			dr2("PorcenMerc60Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc55Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc60Seleccion").ToString)), 2) / 100
			' Population percent to 60 km has twelve terms. If the Mas60 band holds 4, the grand
			' total below is 4 points higher than this one, for example 0.96 here and 1 there.
			dr2("PorcenPob60Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob55Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob60Seleccion").ToString)), 2) / 100
			' Market count to 60 km adds twelve bands, so 100 in each shows "1,200" with comma
			' grouping.
			dr2("Merc60Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")) + IIf(dt1.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc45Seleccion")) + IIf(dt1.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc50Seleccion")) + IIf(dt1.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc55Seleccion")) + IIf(dt1.Rows(i).Item("Merc60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc60Seleccion")), 0)
			' Population to 60 km has twelve terms. The beyond-60 population is left out here and
			' appears only in the Mas60 grand total.
			dr2("Pob60Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")) + IIf(dt1.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob45Seleccion")) + IIf(dt1.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob50Seleccion")) + IIf(dt1.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob55Seleccion")) + IIf(dt1.Rows(i).Item("Pob60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob60Seleccion")), 0)
			' The beyond-60 total adds every band, including the one beyond 60, so it is the
			' brand's grand total across all distances. If the band percentages in dsInicial
			' add up to 100, this column reads 1.
			dr2("PorcenMercMas60Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc55Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMerc60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMerc60Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenMercMas60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenMercMas60Seleccion").ToString)), 2) / 100
			' There are thirteen terms, the twelve numbered bands plus Mas60. With 7 in each
			' numbered band and 16 beyond 60 the sum is 100, stored as 1.
			dr2("PorcenPobMas60Seleccion") = Math.Round(Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob55Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPob60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPob60Seleccion").ToString)) + Convert.ToDouble(IIf(dt1.Rows(i).Item("PorcenPobMas60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PorcenPobMas60Seleccion").ToString)), 2) / 100
			' The beyond-60 counts are likewise the sum of every band, formatted as
			' whole-number text in the same way as the other count columns.
			dr2("MercMas60Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc5Seleccion")) + IIf(dt1.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc10Seleccion")) + IIf(dt1.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc15Seleccion")) + IIf(dt1.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc20Seleccion")) + IIf(dt1.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc25Seleccion")) + IIf(dt1.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc30Seleccion")) + IIf(dt1.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc35Seleccion")) + IIf(dt1.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc40Seleccion")) + IIf(dt1.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc45Seleccion")) + IIf(dt1.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc50Seleccion")) + IIf(dt1.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc55Seleccion")) + IIf(dt1.Rows(i).Item("Merc60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Merc60Seleccion")) + IIf(dt1.Rows(i).Item("MercMas60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("MercMas60Seleccion")), 0)
			' The population grand total has thirteen terms: 1,000 in each numbered band plus
			' 3,000 beyond 60 gives "15,000".
			dr2("PobMas60Seleccion") = FormatNumber(IIf(dt1.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob5Seleccion")) + IIf(dt1.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob10Seleccion")) + IIf(dt1.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob15Seleccion")) + IIf(dt1.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob20Seleccion")) + IIf(dt1.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob25Seleccion")) + IIf(dt1.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob30Seleccion")) + IIf(dt1.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob35Seleccion")) + IIf(dt1.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob40Seleccion")) + IIf(dt1.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob45Seleccion")) + IIf(dt1.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob50Seleccion")) + IIf(dt1.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob55Seleccion")) + IIf(dt1.Rows(i).Item("Pob60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("Pob60Seleccion")) + IIf(dt1.Rows(i).Item("PobMas60Seleccion") Is DBNull.Value, 0, dt1.Rows(i).Item("PobMas60Seleccion")), 0)

			' A total row is added for every dt1 row, including a row whose bands are all
			' empty. Such a row shows 0 in every total.
			dt2.Rows.Add(dr2)
		Next
		' The totals table goes in as the second table (index 1), after the per-band table.
		dsReturn.Tables.Add(dt2)

		' Returns dsReturn with dt1 at index 0 and dt2 at index 1. dsDatosMarcasCompetencia and
		' the two brand lists are local and are not part of the result.
		Return dsReturn
	End Function
#End Region

End Class
