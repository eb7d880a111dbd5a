Imports System.Data.SqlClient

Partial Module Funciones

    Public Function SqltoDSEstadisticas(ByVal sql As String, ByVal ToReader As Boolean, ByVal password As String, ByVal TableName As String, ByVal MyProduct As String) As DataSet
        ' The supplied password must match a fixed value exactly. Any mismatch throws an
        ' ArgumentException before a connection is built, so a wrong password never reaches the
        ' database.
        If password <> "<ACCESS_PASSWORD>" Then
            Throw New ArgumentException("¡¡ La contraseña de acceso no es correcta !!")
        Else
            Dim mycon As String
            ' The connection string combines a fixed server endpoint and fixed credentials with
            ' MyProduct as the database. The same SQL can therefore run against different
            ' databases depending on the caller's product.
            mycon = GetConnectionString("192.168.2.195,5033", MyProduct, "sa", "<DB_PASSWORD>")
            Using cnt As New SqlConnection(mycon)
                ' Errors while opening are rethrown unchanged. Leaving this block before the main
                ' Try means the catch at the end never runs for them, so StatisticsEnabled is not
                ' touched when the open fails.
                Try
                    cnt.Open()
                Catch ex As Exception
                    Throw ex
                End Try
                Try
                    ' Statistics are switched on before the command runs, so RetrieveStatistics
                    ' later covers only this command's execution on this connection.
                    cnt.StatisticsEnabled = True
                    ' This one exact query text is swapped for the same expression with the date
                    ' written as '20150201'. Every other input goes through the month rewriting
                    ' below instead.
                    If sql = "SELECT day(DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,'01/2/2015')+1,0)))" Then
                        sql = "SELECT day(DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,'20150201')+1,0)))"
                    End If
                    Dim sql_parts As String()
                    Dim sql_aux As String
                    ' Rewrites a dd/MM/2015 or dd-MM-2015 literal into yyyyMMdd form. The ElseIf
                    ' chain checks January first, slash before dash, so only the first pattern
                    ' that matches is handled. Example: "WHERE f='15/01/2015'" splits into "WHERE
                    ' f='15" and "'". The last two characters, "15", are moved after "201501",
                    ' which gives "WHERE f='20150115'".
                    If sql.Contains("/01/2015") Then
                        sql_parts = Split(sql, "/01/2015")
                        ' The two characters before the match are taken as the day. If the text
                        ' before the pattern is shorter than two characters, Substring throws, and
                        ' the final catch rethrows that exception.
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201501" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        ' The result is built from the text before the match and the piece
                        ' straight after it.
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-01-2015") Then
                        sql_parts = Split(sql, "-01-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201501" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/02/2015") Then
                        sql_parts = Split(sql, "/02/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201502" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-02-2015") Then
                        sql_parts = Split(sql, "-02-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201502" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/03/2015") Then
                        sql_parts = Split(sql, "/03/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201503" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-03-2015") Then
                        sql_parts = Split(sql, "-03-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201503" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/04/2015") Then
                        sql_parts = Split(sql, "/04/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201504" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-04-2015") Then
                        sql_parts = Split(sql, "-04-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201504" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/05/2015") Then
                        sql_parts = Split(sql, "/05/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201505" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-05-2015") Then
                        sql_parts = Split(sql, "-05-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201505" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/06/2015") Then
                        sql_parts = Split(sql, "/06/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201506" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-06-2015") Then
                        sql_parts = Split(sql, "-06-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201506" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/07/2015") Then
                        sql_parts = Split(sql, "/07/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201507" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-07-2015") Then
                        sql_parts = Split(sql, "-07-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201507" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/08/2015") Then
                        sql_parts = Split(sql, "/08/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201508" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-08-2015") Then
                        sql_parts = Split(sql, "-08-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201508" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/09/2015") Then
                        sql_parts = Split(sql, "/09/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201509" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-09-2015") Then
                        sql_parts = Split(sql, "-09-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201509" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/10/2015") Then
                        sql_parts = Split(sql, "/10/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201510" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-10-2015") Then
                        sql_parts = Split(sql, "-10-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201510" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/11/2015") Then
                        sql_parts = Split(sql, "/11/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201511" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-11-2015") Then
                        sql_parts = Split(sql, "-11-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201511" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("/12/2015") Then
                        sql_parts = Split(sql, "/12/2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201512" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    ElseIf sql.Contains("-12-2015") Then
                        sql_parts = Split(sql, "-12-2015")
                        sql_aux = sql_parts(0).Substring(0, sql_parts(0).Length - 2) & "201512" & sql_parts(0).Substring(sql_parts(0).Length - 2)
                        sql_aux &= sql_parts(1)
                    Else
                        ' No 2015 month pattern was found, so the query is used as given.
                        sql_aux = sql
                    End If
                    ' The command is created on the already opened connection, so neither
                    ' ExecuteNonQuery nor Fill has to open it.
                    Dim sqlCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql_aux, cnt)
                    Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()
                    Dim ds As DataSet = New DataSet
                    ' The statistics table has four columns added by name only, so each holds
                    ' strings. The Split at the row insert relies on this column order.
                    Dim table As New DataTable
                    table.TableName = "Estadisticas"
                    With table
                        .Columns.Add("ExecutionTime")
                        .Columns.Add("ConnectionTime")
                        .Columns.Add("NetworkServerTime")
                        .Columns.Add("BytesReceived")
                    End With
                    With da
                        ' With ToReader False the statement only executes. No statistics row is
                        ' added, and the DataSet returned below stays empty.
                        If ToReader = False Then
                            If .InsertCommand IsNot Nothing Then .InsertCommand.CommandTimeout = 2400
                            If .UpdateCommand IsNot Nothing Then .UpdateCommand.CommandTimeout = 2400
                            If .DeleteCommand IsNot Nothing Then .DeleteCommand.CommandTimeout = 2400
                            ' CommandTimeout is in seconds, so 60000 allows very long running
                            ' statements.
                            sqlCmd.CommandTimeout = 60000
                            sqlCmd.ExecuteNonQuery()
                        Else
                            ' The command becomes the adapter's SelectCommand, and Fill then loads
                            ' its result set.
                            .SelectCommand = sqlCmd
                            .SelectCommand.CommandTimeout = 60000
                            If .InsertCommand IsNot Nothing Then .InsertCommand.CommandTimeout = 2400
                            If .UpdateCommand IsNot Nothing Then .UpdateCommand.CommandTimeout = 2400
                            If .DeleteCommand IsNot Nothing Then .DeleteCommand.CommandTimeout = 2400
                            ' The result goes into a table named by the caller's TableName. If the
                            ' caller passes "Estadisticas", adding the statistics table below
                            ' clashes with that name and throws.
                            .Fill(ds, TableName)
                            ' Statistics are switched off right after Fill, so the values read
                            ' next reflect only the query.
                            cnt.StatisticsEnabled = False
                            ' The four counters are read from statistics snapshots, joined with
                            ' ";" and split back into a four-element string array. That array
                            ' fills the row's columns in the same order they were added.
                            table.Rows.Add(Split(cnt.RetrieveStatistics.Item("ExecutionTime") & ";" & cnt.RetrieveStatistics.Item("ConnectionTime") & ";" & cnt.RetrieveStatistics.Item("NetworkServerTime") & ";" & cnt.RetrieveStatistics.Item("BytesReceived"), ";"))
                            ' A copy of the statistics table is added, placed after the query's
                            ' own table in the returned DataSet.
                            ds.Tables.Add(table.Copy)
                            ' Returning inside the Using block still disposes the connection.
                            Return ds
                        End If
                    End With
                    ' This point is reached only on the ExecuteNonQuery path.
                    cnt.Close()
                    Return ds
                Catch ex As Exception
                    ' On any failure during rewriting or execution, statistics are switched off
                    ' before the exception is rethrown. The Using block then disposes the
                    ' connection.
                    cnt.StatisticsEnabled = False
                    Throw ex
                End Try
            End Using
        End If
    End Function

End Module
