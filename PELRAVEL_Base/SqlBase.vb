Imports System.Text.RegularExpressions

Namespace PELRAVEL_Base

    ''' <summary>
    ''' Data access base of the managers' DAOs: parameterised T-SQL on SQL Server. Parameter names are
    ''' given without "@" and matched case-insensitively against the statement. The trailing Object of
    ''' the longer forms, when it is a list, fills the "@In" placeholder of the statement. Their Boolean
    ''' (conEsquema, True in a few calls) changes nothing here: every table comes with the column types
    ''' the server gives.
    ''' </summary>
    Public Class SqlBase

        ''' <summary>
        ''' Set once by a constructor and never changed. Every call opens and closes its own
        ''' connection from it, except the getDataTable overload that is handed an open connection
        ''' and transaction.
        ''' </summary>
        Private ReadOnly _connectionString As String

        ''' <summary>Connection to the configured SQL Server with the configured user.</summary>
        Public Sub New()
            ' With no database named, Conexion uses the "master" catalog with the SqlServer,
            ' SqlUser and SqlPassword settings.
            _connectionString = Configuracion.Conexion()
        End Sub

        ''' <summary>
        ''' The development or production connection string, as the setting named configName says
        ''' (DEV or PRD), pointed at the configured SQL Server.
        ''' </summary>
        Public Sub New(ByVal configName As String, ByVal devConnectionString As String, ByVal prdConnectionString As String)
            ' A missing setting counts as "PRD". Only a value equal to DEV, ignoring case, picks
            ' the development string; any other value, such as "TEST", picks production.
            Dim entorno As String = Configuracion.Valor(configName, "PRD")
            ' Only the Data Source is replaced by the SqlServer setting. User, password, catalog
            ' and timeouts stay as the chosen string gives them.
            _connectionString = Configuracion.ConexionLocal(If(entorno.Equals("DEV", StringComparison.OrdinalIgnoreCase), devConnectionString, prdConnectionString))
        End Sub

        ''' <summary>
        ''' Lets derived DAOs open their own connections, for example to share one transaction
        ''' through the getDataTable overload that takes cnn and tran.
        ''' </summary>
        Protected ReadOnly Property ConnectionString As String
            Get
                Return _connectionString
            End Get
        End Property

#Region "getDataTable"
        Public Function getDataTable(ByVal sql As String) As DataTable
            ' Empty arrays stand for "no parameters". The table is named "Table", as a
            ' SqlDataAdapter would name it by default.
            Return getDataTable(sql, New String() {}, New Object() {}, Nothing, "Table", False, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal tabla As String) As DataTable
            Return getDataTable(sql, New String() {}, New Object() {}, Nothing, tabla, False, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal tabla As String, ByVal conEsquema As Boolean) As DataTable
            Return getDataTable(sql, New String() {}, New Object() {}, Nothing, tabla, conEsquema, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object) As DataTable
            Return getDataTable(sql, names, values, Nothing, "Table", False, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal tabla As String) As DataTable
            Return getDataTable(sql, names, values, Nothing, tabla, False, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal tabla As String, ByVal conEsquema As Boolean) As DataTable
            Return getDataTable(sql, names, values, Nothing, tabla, conEsquema, Nothing)
        End Function

        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal tabla As String, ByVal conEsquema As Boolean, ByVal listaIn As Object) As DataTable
            Return getDataTable(sql, names, values, Nothing, tabla, conEsquema, listaIn)
        End Function

        ''' <summary>
        ''' Every getDataTable overload without a connection ends here. The Using closes the
        ''' connection on return, and also when the fill throws.
        ''' </summary>
        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal types() As SqlDbType,
                                     ByVal tabla As String, ByVal conEsquema As Boolean, ByVal listaIn As Object) As DataTable
            Using cnn As New SqlConnection(_connectionString)
                cnn.Open()
                ' Tables(0) is the first result set. Llenar always leaves at least one table, so
                ' this never fails on a statement that returns no rows or no result set.
                Return Llenar(Comando(sql, names, values, types, listaIn, cnn, Nothing), tabla, conEsquema).Tables(0)
            End Using
        End Function

        ''' <summary>Runs inside the caller's open connection and transaction.</summary>
        Public Function getDataTable(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal cnn As SqlConnection, ByVal tran As SqlTransaction,
                                     ByVal tabla As String, ByVal conEsquema As Boolean, ByVal listaIn As Object) As DataTable
            ' The caller's connection is neither opened nor closed here. It must already be open,
            ' and tran must belong to it.
            Return Llenar(Comando(sql, names, values, Nothing, listaIn, cnn, tran), tabla, conEsquema).Tables(0)
        End Function
#End Region

#Region "getDataSet / getDataRow"
        Public Function getDataSet(ByVal sql As String) As DataSet
            Return getDataSet(sql, New String() {}, New Object() {}, "Table", False, Nothing)
        End Function

        Public Function getDataSet(ByVal sql As String, ByVal names() As String, ByVal values() As Object) As DataSet
            Return getDataSet(sql, names, values, "Table", False, Nothing)
        End Function

        Public Function getDataSet(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal tabla As String) As DataSet
            Return getDataSet(sql, names, values, tabla, False, Nothing)
        End Function

        ''' <summary>Every result set of the batch: the first named tabla, the next ones tabla1, tabla2...</summary>
        Public Function getDataSet(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal tabla As String, ByVal conEsquema As Boolean, ByVal listaIn As Object) As DataSet
            Using cnn As New SqlConnection(_connectionString)
                cnn.Open()
                ' The whole DataSet is returned, so every result set of a batch reaches the
                ' caller.
                Return Llenar(Comando(sql, names, values, Nothing, listaIn, cnn, Nothing), tabla, conEsquema)
            End Using
        End Function

        ''' <summary>First row of the result, or Nothing when there is none.</summary>
        Public Function getDataRow(ByVal sql As String, ByVal names() As String, ByVal values() As Object,
                                   Optional ByVal tabla As String = "Table", Optional ByVal conEsquema As Boolean = False, Optional ByVal listaIn As Object = Nothing) As DataRow
            ' Goes through the full getDataTable with no SqlDbType list, so each parameter's type
            ' comes from its value.
            Dim dt As DataTable = getDataTable(sql, names, values, Nothing, tabla, conEsquema, listaIn)
            ' An empty result gives Nothing rather than an exception, so callers must test for it.
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function
#End Region

#Region "executeNonQuery / ExecuteScalar"
        ''' <summary>Runs the statement and returns the rows affected.</summary>
        Public Function executeNonQuery(ByVal sql As String) As Integer
            ' The count comes from SqlCommand.ExecuteNonQuery, which gives -1 when the statement
            ' has SET NOCOUNT ON.
            Return executeNonQuery(sql, New String() {}, New Object() {}, Nothing)
        End Function

        Public Function executeNonQuery(ByVal sql As String, ByVal names() As String, ByVal values() As Object) As Integer
            Return executeNonQuery(sql, names, values, Nothing)
        End Function

        Public Function executeNonQuery(ByVal sql As String, ByVal names() As String, ByVal values() As Object, ByVal listaIn As Object) As Integer
            Using cnn As New SqlConnection(_connectionString)
                cnn.Open()
                Using cmd As SqlCommand = Comando(sql, names, values, Nothing, listaIn, cnn, Nothing)
                    ' The statement's @In placeholder is expanded as in getDataTable, so a list
                    ' can drive an UPDATE or DELETE.
                    Return cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        Public Function ExecuteScalar(ByVal sql As String) As Object
            Return ExecuteScalar(sql, New String() {}, New Object() {})
        End Function

        Public Function ExecuteScalar(ByVal sql As String, ByVal names() As String, ByVal values() As Object) As Object
            Using cnn As New SqlConnection(_connectionString)
                cnn.Open()
                Using cmd As SqlCommand = Comando(sql, names, values, Nothing, Nothing, cnn, Nothing)
                    ' Gives the first column of the first row: Nothing when there are no rows,
                    ' DBNull.Value when that value is NULL.
                    Return cmd.ExecuteScalar()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Runs each query with its parameters, in order, on one connection; returns the rows
        ''' affected by each. With transaccion = True all of them commit or none.
        ''' </summary>
        Public Function executeMultipleNonQuery(ByVal queries As List(Of SQLQuery), ByVal transaccion As Boolean) As Integer()
            ' One slot per query. An empty list gives a zero-length array and runs nothing.
            Dim resultados(queries.Count - 1) As Integer
            Using cnn As New SqlConnection(_connectionString)
                cnn.Open()
                ' Without a transaction each statement commits on its own, so if a later one
                ' fails, the earlier ones stay applied.
                Dim tran As SqlTransaction = If(transaccion, cnn.BeginTransaction(), Nothing)
                Try
                    For i As Integer = 0 To queries.Count - 1
                        Dim q As SQLQuery = queries(i)
                        Dim parametros As New List(Of Tuple(Of String, Object))
                        ' A query whose parameters are Nothing runs with no parameters.
                        If q.parameters IsNot Nothing Then parametros.AddRange(q.parameters)
                        ' The tuples are split into the parallel name and value arrays that
                        ' Comando expects. These statements cannot use @In.
                        Using cmd As SqlCommand = Comando(q.query, parametros.Select(Function(p) p.Item1).ToArray(),
                                                          parametros.Select(Function(p) p.Item2).ToArray(), Nothing, Nothing, cnn, tran)
                            resultados(i) = cmd.ExecuteNonQuery()
                        End Using
                    Next
                    ' Commit only after every statement has run, so a failure in any one reaches
                    ' the Catch before anything is kept.
                    If tran IsNot Nothing Then tran.Commit()
                Catch
                    ' Rolls back everything run so far, then rethrows the original exception
                    ' unchanged.
                    If tran IsNot Nothing Then tran.Rollback()
                    Throw
                End Try
            End Using
            Return resultados
        End Function
#End Region

        ''' <summary>The IN fragment of a list of texts: IN ('a','b'), quotes doubled.</summary>
        Public Shared Function Crea_IN(ByVal valores As List(Of String)) As String
            ' Example: {"O'Neil", "x"} gives IN ('O''Neil','x') followed by a space. A Nothing
            ' item becomes '' rather than NULL.
            Return "IN (" & String.Join(",", valores.Select(Function(v) "'" & If(v, String.Empty).Replace("'", "''") & "'")) & ") "
        End Function

        Private Function Comando(sql As String, names() As String, values() As Object, types() As SqlDbType, listaIn As Object,
                                 cnn As SqlConnection, tran As SqlTransaction) As SqlCommand
            ' A CommandTimeout of 0 lets a statement run without a time limit.
            Dim cmd As New SqlCommand() With {.Connection = cnn, .Transaction = tran, .CommandTimeout = 0}
            If names IsNot Nothing Then
                For i As Integer = 0 To names.Length - 1
                    ' A Nothing value is sent as DBNull.Value. values must have at least as many
                    ' items as names, or the index fails.
                    Dim p As New SqlParameter(NombreEnSql(sql, names(i)), If(values(i), DBNull.Value))
                    ' When types is shorter than names, the remaining parameters take their type
                    ' from their value.
                    If types IsNot Nothing AndAlso i < types.Length Then p.SqlDbType = types(i)
                    cmd.Parameters.Add(p)
                Next
            End If
            Dim lista As IEnumerable = TryCast(listaIn, IEnumerable)
            ' A String is itself an IEnumerable of Char and is excluded, so a text passed here is
            ' not split into characters. It leaves @In untouched.
            If lista IsNot Nothing AndAlso TypeOf listaIn IsNot String Then
                ' @In becomes IN (@In0, @In1, ...), one parameter per value of the list.
                Dim nombres As New List(Of String)
                For Each v As Object In lista
                    ' Example: the list {5, 7} makes @In0 and @In1, and "WHERE id @In" becomes
                    ' "WHERE id IN (@In0,@In1)".
                    Dim nombre As String = "@In" & nombres.Count
                    nombres.Add(nombre)
                    cmd.Parameters.Add(New SqlParameter(nombre, If(v, DBNull.Value)))
                Next
                ' An empty list gives IN (NULL), which matches no row because a comparison with
                ' NULL is never true.
                Dim fragmento As String = "IN (" & If(nombres.Count = 0, "NULL", String.Join(",", nombres)) & ")"
                ' The \b stops longer names such as @Inicio from being replaced. The $ is doubled
                ' because Regex.Replace reads $ in a replacement as a substitution.
                sql = Regex.Replace(sql, "@In\b", fragmento.Replace("$", "$$"), RegexOptions.IgnoreCase)
            End If
            cmd.CommandText = sql
            Return cmd
        End Function

        ''' <summary>"@" + name, spelt as the statement spells it.</summary>
        Private Shared Function NombreEnSql(sql As String, nombre As String) As String
            ' Example: for the name "id", in a statement with both "@idRed" and "@ID", the \b
            ' skips "@idRed" and the parameter is named "@ID". With no match, "@" plus the name is
            ' used.
            Dim m As Match = Regex.Match(sql, "@" & Regex.Escape(nombre) & "\b", RegexOptions.IgnoreCase)
            Return If(m.Success, m.Value, "@" & nombre)
        End Function

        Private Shared Function Llenar(cmd As SqlCommand, tabla As String, conEsquema As Boolean) As DataSet
            Dim ds As New DataSet()
            ' The command is disposed once filled. Its connection stays with the caller of Llenar.
            Using cmd
                Using da As New SqlDataAdapter(cmd)
                    ' A Nothing or empty name falls back to "Table". Later result sets are named
                    ' by appending 1, 2 and so on.
                    da.Fill(ds, If(String.IsNullOrEmpty(tabla), "Table", tabla))
                End Using
            End Using
            ' A batch with no result set, such as a plain UPDATE, makes Fill add no table. An
            ' empty table is added so callers reading Tables(0) still get one.
            If ds.Tables.Count = 0 Then ds.Tables.Add(If(String.IsNullOrEmpty(tabla), "Table", tabla))
            Return ds
        End Function

    End Class

End Namespace
