''' <summary>SqlBase as the parts' DAOs use it, against the SQL Server stand-in (bash run.sh services).</summary>
Public Class SqlBaseTests

    ''' <summary>A DAO built as WM/GALVALIA/AdministracionOnLine build theirs: the coded (never called) servers, pointed here by the settings.</summary>
    Private Class DaoPrueba
        Inherits SqlBase

        ''' <summary>
        ''' Passes a name and two coded connection strings, as the real DAOs do; the test below
        ''' shows that the string in use points at the configured server instead.
        ''' </summary>
        Public Sub New()
            MyBase.New("GALVALIA",
                       "Data Source=192.168.2.196,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<password>; Connection Timeout=0",
                       "Data Source=192.168.2.195,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<password>; Connection Timeout=0")
        End Sub

        ''' <summary>
        ''' Exposes the connection string the base class settled on.
        ''' </summary>
        Public ReadOnly Property Cadena As String
            Get
                Return ConnectionString
            End Get
        End Property
    End Class

    Private ReadOnly dao As New DaoPrueba()

    ''' <summary>A table of its own in Instalador, for the statements that must outlive one connection.</summary>
    Private Function CrearTabla() As String
        ' A fresh table per test, since these statements run over several connections and a #
        ' table would not outlive the first one.
        Dim tabla As String = "administracionOnline.dbo.PruebaSqlBase_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        dao.executeNonQuery("CREATE TABLE " & tabla & " (Producto NVARCHAR(50), Fichero NVARCHAR(50))")
        Return tabla
    End Function

    <Fact>
    Public Sub ConexionCodificadaApuntaAlServidorDeLaConfiguracion()
        Dim csb As New SqlConnectionStringBuilder(dao.Cadena)

        ' The server comes from the settings, not from either coded string.
        Assert.Equal(Configuracion.Valor("SqlServer"), csb.DataSource)
        Assert.Equal("sa", csb.UserID)
    End Sub

    <Fact>
    Public Sub GetDataTable_ParametrosConNombreSinArrobaYListaIn()
        ' One batch creates, fills and reads a # table, which lives only on its connection. "PROV"
        ' has no @ and a different case yet binds @Prov, and @In becomes an IN list of the last
        ' argument: 08001 is dropped by prov and 28002 by the list, leaving 28001 and 28003.
        Dim dt As DataTable = dao.getDataTable("CREATE TABLE #cp (cp NVARCHAR(5), prov NVARCHAR(20)) " &
                                               "INSERT INTO #cp (cp, prov) VALUES ('28001', 'Madrid') " &
                                               "INSERT INTO #cp (cp, prov) VALUES ('28002', 'Madrid') " &
                                               "INSERT INTO #cp (cp, prov) VALUES ('28003', 'Madrid') " &
                                               "INSERT INTO #cp (cp, prov) VALUES ('08001', 'Barcelona') " &
                                               "SELECT cp FROM #cp WHERE prov = ISNULL(@Prov, prov) AND cp @In ORDER BY cp",
                                               {"PROV"}, {"Madrid"}, "Codigos", False, New List(Of String) From {"28001", "28003", "08001"})

        ' The table takes the name passed in.
        Assert.Equal("Codigos", dt.TableName)
        Assert.Equal(New String() {"28001", "28003"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("cp"))).ToArray())
    End Sub

    <Fact>
    Public Sub ExecuteNonQuery_DevuelveFilasAfectadas_YGetDataRowNothingSinFilas()
        Dim tabla As String = CrearTabla()
        Try
            For Each fichero As String In {"a.dll", "b.dll", "c.exe"}
                ' Lower-case names without @ still bind @Producto and @Fichero.
                dao.executeNonQuery("INSERT INTO " & tabla & " (Producto, Fichero) VALUES (@Producto, @Fichero)", {"producto", "fichero"}, {"SIMMIX", fichero})
            Next

            ' Returns the rows affected: the two .dll rows.
            Assert.Equal(2, dao.executeNonQuery("DELETE FROM " & tabla & " WHERE Fichero LIKE @Patron", {"Patron"}, {"%.dll"}, Nothing))
            ' getDataRow gives Nothing when no row matches.
            Assert.Null(dao.getDataRow("SELECT Fichero FROM " & tabla & " WHERE Fichero = @Fichero", {"Fichero"}, {"a.dll"}))
            Assert.Equal("c.exe", CStr(dao.getDataRow("SELECT Fichero FROM " & tabla & " WHERE Producto = @Producto", {"Producto"}, {"SIMMIX"})("Fichero")))
        Finally
            dao.executeNonQuery("DROP TABLE " & tabla)
        End Try
    End Sub

    <Fact>
    Public Sub GetDataTable_EnLaTransaccionDelLlamante()
        Dim tabla As String = CrearTabla()
        Try
            ' The caller's own connection and transaction, holding an insert that is not yet
            ' committed.
            Using cnn As New SqlConnection(dao.Cadena)
                cnn.Open()
                Using tran As SqlTransaction = cnn.BeginTransaction()
                    Using cmd As New SqlCommand("INSERT INTO " & tabla & " (Producto, Fichero) VALUES ('SIMMIX', 'x.dll')", cnn, tran)
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Passing cnn and tran runs the read inside that transaction, so it sees the
                    ' uncommitted row.
                    Dim dt As DataTable = dao.getDataTable("SELECT Fichero FROM " & tabla & " WHERE Producto = @Producto", {"Producto"}, {"SIMMIX"}, cnn, tran, "Table", False, Nothing)
                    Assert.Equal(1, dt.Rows.Count)
                    tran.Rollback()
                End Using
            End Using
            ' After the rollback, a read on a new connection finds nothing, so the helper did not
            ' commit the caller's work.
            Assert.Equal(0, dao.getDataTable("SELECT Fichero FROM " & tabla).Rows.Count)
        Finally
            dao.executeNonQuery("DROP TABLE " & tabla)
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteMultipleNonQuery_UnResultadoPorConsultaEnOrden()
        Dim tabla As String = CrearTabla()
        Try
            ' Three rows: two for A, one for B.
            dao.executeNonQuery("INSERT INTO " & tabla & " (Producto, Fichero) VALUES ('A', '1') INSERT INTO " & tabla & " (Producto, Fichero) VALUES ('A', '2') INSERT INTO " & tabla & " (Producto, Fichero) VALUES ('B', '3')")
            Dim consultas As New List(Of SQLQuery) From {
                New SQLQuery With {.query = "UPDATE " & tabla & " SET Fichero = 'x' WHERE Producto = @Producto", .parameters = New List(Of Tuple(Of String, Object)) From {Tuple.Create(Of String, Object)("Producto", "A")}},
                New SQLQuery With {.query = "UPDATE " & tabla & " SET Fichero = 'y' WHERE Producto = @Producto", .parameters = New List(Of Tuple(Of String, Object)) From {Tuple.Create(Of String, Object)("Producto", "B")}},
                New SQLQuery With {.query = "UPDATE " & tabla & " SET Fichero = 'z' WHERE Producto = @Producto", .parameters = New List(Of Tuple(Of String, Object)) From {Tuple.Create(Of String, Object)("Producto", "C")}}}

            ' One affected-row count per query, in list order: 2 for A, 1 for B, and 0 for C,
            ' which has no row.
            Assert.Equal(New Integer() {2, 1, 0}, dao.executeMultipleNonQuery(consultas, False))
        Finally
            dao.executeNonQuery("DROP TABLE " & tabla)
        End Try
    End Sub

    <Fact>
    Public Sub Crea_IN_CitaCadaValorYDoblaLasComillas()
        ' Each value is quoted, inner quotes are doubled, and the text ends with a space.
        Assert.Equal("IN ('01','O''Donnell') ", SqlBase.Crea_IN(New List(Of String) From {"01", "O'Donnell"}))
    End Sub

End Class
