' Reads matrix data and writes prices across many tables and databases through the SqlBase
' helpers. UpdateMatrixPrices builds two UPDATE statements for each database, table type and
' suffix, sends them all in one executeMultipleNonQuery call, then walks the same nested loops
' again to pair the returned counts with table names. Database and table names are spliced into
' the SQL with ']' doubled. Price values are bound as parameters. The sub-company lookup instead
' splices string literals with quotes doubled.
Imports PELRAVEL_Base

Public Class MatrixDAO
    Inherits SqlBase
    Private GET_MAX_DATE = "SELECT max(fecha)
                              FROM [@BBDD].[dbo].[matrix]
                              where mmes<>0"
    ''' <summary>
    ''' Targets the table named table plus sufix. Doubling ']' keeps each name inside its bracket
    ''' quoting. BETWEEN makes both range ends inclusive.
    ''' </summary>
    Private Function GET_UPDATE_MATRIX_PRICE_MMES(ByVal bbdd As String, ByVal table As String, ByVal sufix As String) As String
        Return "UPDATE M  SET PRECIOM = @PRECIOM " + String.Format(" FROM [{0}].[DBO].[{1}{2}] M WITH ( NOLOCK ) ", Replace(bbdd, "]", "]]"), Replace(table, "]", "]]"), Replace(sufix, "]", "]]")) +
              " WHERE PRICARID = @PRICARID  AND FECHA BETWEEN @FECHA_INI AND @FECHA_FIN"
    End Function

    ''' <summary>
    ''' Same target and price as the MMES query, but it only hits MMES=0 rows, and the date range is
    ''' moved forward one year.
    ''' </summary>
    Private Function GET_UPDATE_MATRIX_PRICE_MMESA(ByVal bbdd As String, ByVal table As String, ByVal sufix As String) As String
        Return "UPDATE M  SET PRECIOM = @PRECIOM " + String.Format(" FROM [{0}].[DBO].[{1}{2}] M WITH ( NOLOCK ) ", Replace(bbdd, "]", "]]"), Replace(table, "]", "]]"), Replace(sufix, "]", "]]")) +
            " WHERE PRICARID = @PRICARID  AND FECHA BETWEEN DATEADD(year, 1,@FECHA_INI) AND DATEADD(year, 1,@FECHA_FIN) AND MMES=0"
    End Function

    Friend Function getMaxFechaEnMatrix(bbdd As String) As Date
        Try
            ' Converts the single aggregate cell to Date. Any failure reaches the caller because
            ' the catch rethrows.
            Return getDataTable(GET_MAX_DATE.replace("@BBDD", Replace(bbdd, "]", "]]"))).Rows(0)(0)
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    Friend Function UpdateMatrixPrices(bbdds As List(Of String), pricarid As String, fechaIni As Date, fechaFin As Date, precioM As Decimal, ByRef errorMessage As String) As List(Of Tuple(Of String, Integer))
        ' 12 suffixes times 2 table types gives 24 tables per database, each with two statements,
        ' so 48 statements per database.
        Dim sufixes = New List(Of String) From {"", "_A", "_AM", "_AP", "_AS", "_ASM", "_ASP", "_M", "_P", "_S", "_SM", "_SP"}
        Dim tableTypes = New List(Of String) From {"MATRIX", "PREVIX"}
        Dim resultList = New List(Of Tuple(Of String, Integer))
        Dim queryMMES, queryMMESA As String
        Dim queriesList As New List(Of SQLQuery)
        Dim paramsList As New List(Of Tuple(Of String, Object))
        Dim updResults() As Integer
        Dim updResultsIdx As Integer
        Try
            For Each bbdd As String In bbdds
                For Each tableType As String In tableTypes
                    For Each sufix As String In sufixes
                        queryMMES = GET_UPDATE_MATRIX_PRICE_MMES(bbdd, tableType, sufix)
                        queryMMESA = GET_UPDATE_MATRIX_PRICE_MMESA(bbdd, tableType, sufix)
                        ' Every SQLQuery holds this same list object. Its four values are
                        ' identical on every pass, so all queries see the same parameters.
                        paramsList.Clear()
                        paramsList.AddRange({
                                            New Tuple(Of String, Object)("PRICARID", pricarid),
                                            New Tuple(Of String, Object)("FECHA_INI", fechaIni),
                                            New Tuple(Of String, Object)("FECHA_FIN", fechaFin),
                                            New Tuple(Of String, Object)("PRECIOM", precioM)})
                        queriesList.Add(New SQLQuery With {.query = queryMMES, .parameters = paramsList})
                        queriesList.Add(New SQLQuery With {.query = queryMMESA, .parameters = paramsList})
                    Next
                Next
            Next

            updResults = executeMultipleNonQuery(queriesList, False)

            updResultsIdx = 0
            resultList.Clear()
            ' Repeats the build order so that index i is the MMES count and i+1 the shifted-year
            ' count. For example, two databases give 96 counts summed into 48 entries.
            For Each bbdd As String In bbdds
                For Each tableType As String In tableTypes
                    For Each sufix In sufixes
                        resultList.Add(New Tuple(Of String, Integer)($"{bbdd}.{tableType}{sufix}", updResults(updResultsIdx) + updResults(updResultsIdx + 1)))
                        updResultsIdx += 2
                    Next
                Next
            Next
        Catch ex As Exception
            ' On failure the list is returned empty or partly filled, and the caller reads the
            ' reason from errorMessage.
            errorMessage = ex.Message
            LoggerHelper.Error(ex.Message, ex)
        End Try

        Return resultList
    End Function

    ''' <summary>
    ''' Splits SUBEMPRESA on '|' by wrapping each piece in &lt;M&gt; XML nodes. Each piece is
    ''' trimmed and uppercased before it is compared.
    ''' </summary>
    Const GET_SUBEMPRESA_OFICIAL As String = "
        Use [@bbddRedCliente]
        SELECT SUBEMPRESA
        FROM  (SELECT[ID_RED],CARPETA,NOMBRE,SUBEMPRESA, Cast ('<M>' + Replace([SUBEMPRESA], '|', '</M><M>') + '</M>' AS XML) AS String FROM redes_7 
               where EMPRESA='@empresa' and ES_OFICIAL=1) AS A
              CROSS APPLY String.nodes('/M') AS Split(a) 
              where Upper(Ltrim(Rtrim(Split.a.value('.', 'VARCHAR(100)'))))='@subempresa'"
    Friend Function getSubEmpresaRed(bbdd As String, empresa As String, SubEmpresa As String) As String
        Dim query As String
        ' Quotes are doubled for the string literals and ']' for the database name, because these
        ' are textual replacements.
        query = GET_SUBEMPRESA_OFICIAL.Replace("@bbddRedCliente", Replace(bbdd, "]", "]]")).Replace("@empresa", Replace(empresa, "'", "''")).Replace("@subempresa", Replace(SubEmpresa, "'", "''"))
        Try
            ' Returns the first matching row's value. Having no row raises an error, which is
            ' rethrown.
            Return getDataTable(query, "Table", False).Rows(0)(0)
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function
End Class
