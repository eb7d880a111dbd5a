// Stand-in for SQL Server: the server's databases. All of them live in one SQLite file (fresh each start), each
// table named "<database>.<table>"; the schema scripts db/<database>.sql are run at start. A script's scalar functions
// (CREATE FUNCTION ... RETURN (<expression>)) are kept and inlined where a query calls them (Translator).
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

sealed class Engine
{
    readonly string _file;
    readonly Dictionary<string, string> _databases = new(StringComparer.OrdinalIgnoreCase);
    readonly HashSet<string> _dateColumns = new(StringComparer.OrdinalIgnoreCase);

    public Engine(string schemaFolder)
    {
        string dir = Path.Combine(Path.GetTempPath(), "sqlserver-standin-" + Environment.ProcessId);
        Directory.CreateDirectory(dir);
        _file = Path.Combine(dir, "server.db");
        foreach (var f in Directory.GetFiles(dir)) File.Delete(f);
        AppDomain.CurrentDomain.ProcessExit += (_, _) => { try { SqliteConnection.ClearAllPools(); Directory.Delete(dir, true); } catch { } };
        foreach (var n in new[] { "master", "tempdb", "msdb", "model" }) _databases[n] = n;
        var scripts = Directory.Exists(schemaFolder) ? Directory.GetFiles(schemaFolder, "*.sql").OrderBy(f => f).ToArray() : Array.Empty<string>();
        foreach (var s in scripts) { var name = Path.GetFileNameWithoutExtension(s); _databases[name] = name; }
        using (var c = Open()) { using var cmd = c.CreateCommand(); cmd.CommandText = "PRAGMA journal_mode=WAL"; cmd.ExecuteNonQuery(); }
        foreach (var s in scripts)
        {
            var name = Path.GetFileNameWithoutExtension(s);
            using var session = new Session(this);
            session.Login(name);
            var w = new TokenWriter();
            session.ExecuteBatch(TakeFunctions(File.ReadAllText(s), name), null, w, false, name);
        }
    }

    // a database's scalar function: its parameters (name without @, T-SQL type), return type and the returned expression
    public sealed record ScalarFunction(string Database, List<(string Name, string Type)> Parameters, string ReturnType, ScalarExpression Body);
    readonly Dictionary<string, ScalarFunction> _functions = new(StringComparer.OrdinalIgnoreCase);

    public ScalarFunction Function(string database, string name) => _functions.GetValueOrDefault(database + "." + name);

    // keeps the script's CREATE FUNCTION of scalar functions whose body is one RETURN; the rest of the script is run
    string TakeFunctions(string sql, string database)
    {
        var script = (TSqlScript)new TSql160Parser(true).Parse(new StringReader(sql), out var errors);
        if (errors.Count > 0) return sql;
        var text = sql.ToCharArray();
        foreach (var cf in script.Batches.SelectMany(b => b.Statements).OfType<CreateFunctionStatement>())
        {
            var body = cf.StatementList?.Statements.ToList() ?? new List<TSqlStatement>();
            if (body.Count == 1 && body[0] is BeginEndBlockStatement be) body = be.StatementList.Statements.ToList();
            if (cf.ReturnType is not ScalarFunctionReturnType rt || body.Count != 1 || body[0] is not ReturnStatement { Expression: not null } ret)
            {
                Console.Error.WriteLine($"{database}.sql line {cf.StartLine}: function {cf.Name.BaseIdentifier.Value} left out (the stand-in inlines scalar functions of one RETURN only)");
                continue;
            }
            var pars = cf.Parameters.Select(p => (p.VariableName.Value.TrimStart('@'), Translator.TypeName(p.DataType))).ToList();
            _functions[database + "." + cf.Name.BaseIdentifier.Value] = new ScalarFunction(database.ToLowerInvariant(), pars, Translator.TypeName(rt.DataType), ret.Expression);
            for (int i = cf.StartOffset; i < cf.StartOffset + cf.FragmentLength; i++) if (text[i] != '\n') text[i] = ' ';
        }
        return new string(text);
    }

    public SqliteConnection Open()
    {
        var c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = _file, Pooling = false, DefaultTimeout = 30 }.ToString());
        c.Open();
        using (var cmd = c.CreateCommand()) { cmd.CommandText = "PRAGMA busy_timeout=20000; PRAGMA synchronous=OFF"; cmd.ExecuteNonQuery(); }
        Functions.Register(c);
        return c;
    }

    public string ResolveDatabaseOrNull(string name) => _databases.ContainsKey(name) ? name.ToLowerInvariant() : null;

    public string ResolveDatabase(string name) =>
        ResolveDatabaseOrNull(name) ?? throw new SqlError(208, $"Invalid object name: database '{name}' does not exist.");

    public string DisplayName(string name) => _databases.TryGetValue(name, out var d) ? d : name;

    // column names declared as datetime somewhere (a text literal compared with one is read as a datetime)
    public void Learn(string phys, IEnumerable<string> columnDefs)
    {
        lock (_dateColumns)
            foreach (var d in columnDefs)
            {
                int sp = d.IndexOf(' ');
                if (sp > 0 && d.StartsWith("\"")) LearnType(d.Substring(1, d.IndexOf('"', 1) - 1), d.Substring(d.IndexOf('"', 1) + 2));
                if (sp > 0 && d.Substring(sp + 1).StartsWith("date", StringComparison.OrdinalIgnoreCase) || d.Contains(" datetime") || d.Contains(" smalldatetime"))
                    _dateColumns.Add(d.Substring(0, sp).Trim('"'));
            }
    }

    public void Forget(string phys) { }

    // declared T-SQL type of a column name, where every table that has a column of that name agrees on it
    readonly Dictionary<string, string> _columnTypes = new(StringComparer.OrdinalIgnoreCase);

    void LearnType(string column, string storageType)
    {
        string t = storageType.StartsWith("integer", StringComparison.OrdinalIgnoreCase) ? "int" : Values.FromStorageName(storageType.Split(' ')[0]);
        string b = Values.SplitType(t).Item1;
        if (b is "nvarchar" or "varchar" or "nchar" or "char") t = "nvarchar(4000)";
        if (_columnTypes.TryGetValue(column, out var old) && old != t) t = "";
        _columnTypes[column] = t;
    }

    public string ColumnType(string column)
    {
        lock (_dateColumns) return _columnTypes.TryGetValue(Translator.Fold(column), out var t) && t.Length > 0 ? t : null;
    }

    public bool IsDateColumn(string column) { lock (_dateColumns) return _dateColumns.Contains(column); }
}
