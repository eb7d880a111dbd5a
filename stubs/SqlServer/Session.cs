// Stand-in for SQL Server: one client connection's session. Parses each batch with ScriptDom and runs its
// statements on SQLite (through Translator), writing result sets, row counts and errors as TDS tokens.
using System.Globalization;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

sealed class Session : IDisposable
{
    public readonly Engine Engine;
    readonly SqliteConnection _db;
    string _loginDatabase = "master";
    public string CurrentDatabase { get; private set; } = "master";
    public int DateFirst { get; private set; } = 7;
    bool _noCount, _xactAbort;
    public long? LastIdentity { get; private set; }
    public long LastRowCount { get; private set; }
    public bool InTransaction { get; private set; }
    long _txId;

    // variables of the running batch: value and declared type
    Dictionary<string, (object value, string type)> _vars = new(StringComparer.OrdinalIgnoreCase);

    TokenWriter _w;
    bool _inProc;
    bool _breakLoop, _continueLoop, _return;

    public Session(Engine engine)
    {
        Engine = engine;
        _db = engine.Open();
    }

    public void Dispose()
    {
        try { if (InTransaction) Exec("ROLLBACK"); } catch { }
        _db.Dispose();
    }

    public void Login(string database)
    {
        if (string.IsNullOrEmpty(database)) database = "master";
        if (Engine.ResolveDatabaseOrNull(database) == null) throw new SqlError(4060, $"Cannot open database \"{database}\" requested by the login. The login failed.");
        _loginDatabase = Engine.DisplayName(database);
        CurrentDatabase = _loginDatabase;
    }

    public void Reset()
    {
        if (InTransaction) { try { Exec("ROLLBACK"); } catch { } InTransaction = false; TranCount = 0; }
        var temps = new List<string>();
        using (var cmd = _db.CreateCommand())
        {
            cmd.CommandText = "SELECT name FROM temp.sqlite_master WHERE type = 'table'";
            using var r = cmd.ExecuteReader();
            while (r.Read()) temps.Add(r.GetString(0));
        }
        foreach (var t in temps) Exec("DROP TABLE temp." + Translator.Q(t));
        CurrentDatabase = _loginDatabase;
        DateFirst = 7; _noCount = false; _xactAbort = false; LastIdentity = null;
        _cursors.Clear(); FetchStatus = -1;
    }

    void Exec(string sql)
    {
        using var cmd = _db.CreateCommand();
        cmd.CommandText = sql;
        cmd.ExecuteNonQuery();
    }

    // nested BEGIN TRAN counts up (@@TRANCOUNT); only the outermost COMMIT commits, ROLLBACK undoes all
    public int TranCount { get; private set; }

    public long BeginTransaction()
    {
        // BEGIN IMMEDIATE takes SQLite's write lock as soon as the transaction starts. A second
        // session's BEGIN TRAN can therefore wait, or fail with 1222 (mapped from "database is
        // locked"), before any row is touched. SQL Server takes locks only as statements reach
        // rows.
        if (!InTransaction) { Exec("BEGIN IMMEDIATE"); InTransaction = true; _txId++; }
        TranCount++;
        return _txId;
    }

    public long CommitTransaction()
    {
        if (!InTransaction) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (--TranCount == 0) { Exec("COMMIT"); InTransaction = false; }
        return _txId;
    }

    public long RollbackTransaction()
    {
        if (!InTransaction) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        Exec("ROLLBACK"); InTransaction = false; TranCount = 0; return _txId;
    }

    public bool HasVariable(string name) => _vars.ContainsKey(name.TrimStart('@'));
    public string VariableType(string name) => _vars.TryGetValue(name.TrimStart('@'), out var v) ? v.type : null;

    // ---------------- batches ----------------
    public void ExecuteBatch(string sql, Dictionary<string, (object, string)> parameters, TokenWriter w, bool inProc, string scriptName = null)
    {
        _w = w; _inProc = inProc; _return = false;
        _vars = new Dictionary<string, (object, string)>(StringComparer.OrdinalIgnoreCase);
        if (parameters != null) foreach (var kv in parameters) _vars[kv.Key.TrimStart('@')] = kv.Value;
        bool failed = false;
        try
        {
            var parser = new TSql160Parser(true);
            var frag = parser.Parse(new StringReader(sql), out var errors);
            if (errors.Count > 0)
                throw new SqlError(102, $"Incorrect syntax near '{Near(sql, errors[0])}'.");
            foreach (var batch in ((TSqlScript)frag).Batches)
                foreach (var st in batch.Statements)
                {
                    if (scriptName == null)
                    {
                        // a constraint violation ends its statement only; the batch goes on, as in SQL Server
                        try { Run(st); }
                        catch (SqliteException e) when (MapSqlite(e).Item1 is 2627 or 515 or 547)
                        {
                            var (n, m) = MapSqlite(e);
                            WriteError(n, m); failed = true;
                        }
                    }
                    else
                    {
                        // a schema script: report a statement that fails and go on with the next
                        try { Run(st); }
                        catch (Exception e) when (e is SqlError or SqliteException)
                        {
                            Console.Error.WriteLine($"{scriptName}.sql line {st.StartLine}: {e.Message}");
                        }
                    }
                    if (_return) break;
                }
        }
        catch (SqlError e) { WriteError(e.Number, e.Message); failed = true; }
        catch (SqliteException e) { var (n, m) = MapSqlite(e); WriteError(n, m); failed = true; }
        catch (Exception e) when (e is InvalidCastException or FormatException or OverflowException or ArgumentException or IndexOutOfRangeException or InvalidOperationException)
        {
            Console.Error.WriteLine(e);
            WriteError(8114, "Error converting data type: " + e.Message); failed = true;
        }
        // with SET XACT_ABORT ON an error that ends the batch rolls back its open transaction, as in SQL Server
        if (failed && _xactAbort && InTransaction) w.EnvChangeBytes(10, Array.Empty<byte>(), BitConverter.GetBytes(RollbackTransaction()));
        foreach (var tv in _tableVars) { try { Exec("DROP TABLE IF EXISTS " + tv); } catch (SqliteException) { } }
        _tableVars.Clear();
        if (inProc)
        {
            w.ReturnStatus(failed ? -6 : 0);
            w.DoneProc(0xFE, (ushort)(failed ? 0x02 : 0), 0, 0);
        }
        else w.Done((ushort)(failed ? 0x02 : 0), 0, 0);
        _vars = new(StringComparer.OrdinalIgnoreCase);
    }

    static string Near(string sql, ParseError e)
    {
        int off = Math.Clamp(e.Offset, 0, sql.Length);
        var tail = sql.Substring(off);
        var m = System.Text.RegularExpressions.Regex.Match(tail, @"^\s*(\S{1,40})");
        return m.Success ? m.Groups[1].Value : e.Message;
    }

    void WriteError(int number, string message)
    {
        Console.Error.WriteLine($"error {number}: {message}");
        _w.Error(number, message, 16);
    }

    (int, string) MapSqlite(SqliteException e)
    {
        string m = e.Message;
        if (SqlError.Last != null && m.Contains(SqlError.Last.Message)) return (SqlError.Last.Number, SqlError.Last.Message);
        int i = m.IndexOf("'", StringComparison.Ordinal);
        string detail = m.Contains(": ") ? m.Substring(m.LastIndexOf(": ", StringComparison.Ordinal) + 2).TrimEnd('.', '\'') : m;
        if (m.Contains("no such table")) return (208, $"Invalid object name '{ShowName(detail)}'.");
        if (m.Contains("no such column"))
        {
            var cm = System.Text.RegularExpressions.Regex.Match(m, @"no such column: ""?([^""'\s]+)");
            return (207, $"Invalid column name '{cm.Groups[1].Value.TrimEnd('.').Split('.').Last()}'.");
        }
        // This 2627 text leaves out the constraint and table names that SQL Server puts in it. It
        // also says PRIMARY KEY for a plain UNIQUE constraint. Where SQL Server shows the
        // duplicate key value, it shows the column list from SQLite's message, such as t.col.
        if (m.Contains("UNIQUE constraint failed")) return (2627, $"Violation of PRIMARY KEY constraint. Cannot insert duplicate key ({detail}).");
        if (m.Contains("NOT NULL constraint failed")) return (515, $"Cannot insert the value NULL into column '{detail.Split('.').Last()}'; column does not allow nulls. INSERT fails.");
        if (m.Contains("already exists")) return (2714, $"There is already an object named '{ShowName(detail.Replace("table ", "").Replace(" already exists", ""))}' in the database.");
        if (m.Contains("ambiguous column")) return (209, $"Ambiguous column name '{detail.Split('.').Last()}'.");
        if (m.Contains("syntax error")) return (102, "Incorrect syntax: " + m);
        if (m.Contains("database is locked")) return (1222, "Lock request time out period exceeded.");
        if (m.Contains("FOREIGN KEY")) return (547, "The statement conflicted with a FOREIGN KEY constraint.");
        return (50000, m);
    }

    static string ShowName(string phys)
    {
        phys = phys.Trim().Replace("\"", "");
        int dot = phys.IndexOf('.');
        return dot > 0 && !phys.StartsWith("temp.") ? phys.Substring(0, dot) + ".dbo." + phys.Substring(dot + 1) : phys.Replace("temp.", "");
    }

    void DoneCount(ushort curCmd, long count, bool withCount)
    {
        LastRowCount = count;
        ushort st = (ushort)(0x01 | (withCount && !_noCount ? 0x10 : 0));
        if (_inProc) _w.DoneProc(0xFF, st, curCmd, count); else _w.Done(st, curCmd, count);
    }

    // ---------------- statements ----------------
    void Run(TSqlStatement st)
    {
        var tr = new Translator(this);
        switch (st)
        {
            case SelectStatement ss: RunSelect(ss, tr); break;
            case InsertStatement ins: RunInsert(ins, tr); break;
            case UpdateStatement up: RunUpdate(up.UpdateSpecification, up.WithCtesAndXmlNamespaces, tr); break;
            case DeleteStatement del: RunDelete(del.DeleteSpecification, del.WithCtesAndXmlNamespaces, tr); break;
            case MergeStatement me: RunMerge(me.MergeSpecification, tr); break;
            case CreateTableStatement ct: RunCreateTable(ct, tr); break;
            case CreateViewStatement cv:
                NonQuery("CREATE VIEW " + tr.Table(cv.SchemaObjectName) + " AS " + tr.Select(cv.SelectStatement.QueryExpression, cv.SelectStatement.WithCtesAndXmlNamespaces, new List<string>(), new List<string>()), tr);
                break;
            case DropTableStatement dt:
                foreach (var o in dt.Objects)
                {
                    string phys = tr.Table(o);
                    if (!dt.IsIfExists && !TableExists(phys)) throw new SqlError(3701, $"Cannot drop the table '{o.BaseIdentifier.Value}', because it does not exist or you do not have permission.");
                    NonQuery("DROP TABLE IF EXISTS " + phys, tr);
                    Engine.Forget(phys);
                }
                break;
            // TRUNCATE TABLE runs as a plain DELETE, so an AUTOINCREMENT identity keeps counting
            // from its last value. SQL Server's TRUNCATE TABLE resets the identity to its seed.
            case TruncateTableStatement tt: NonQuery("DELETE FROM " + tr.Table(tt.TableName), tr); break;
            // Every index is dropped here, a UNIQUE one included, so duplicate keys it would
            // forbid still go in. SQL Server rejects them with error 2601.
            case CreateIndexStatement: break; // indexes change no result
            case DeclareVariableStatement dv:
                foreach (var d in dv.Declarations)
                {
                    string type = Translator.TypeName(d.DataType);
                    object val = d.Value != null ? Values.Coerce(Scalar(tr.Expr(d.Value), tr), type) : null;
                    _vars[d.VariableName.Value.TrimStart('@')] = (val, type);
                }
                break;
            case SetVariableStatement sv:
            {
                string n = sv.Variable.Name.TrimStart('@');
                if (!_vars.TryGetValue(n, out var cur)) throw new SqlError(137, $"Must declare the scalar variable \"{sv.Variable.Name}\".");
                if (sv.Expression == null || sv.FunctionCallExists) throw Translator.Unsupported(sv);
                object v = Scalar(tr.Expr(sv.Expression), tr);
                v = Assign(cur.value, v, sv.AssignmentKind);
                _vars[n] = (Values.Coerce(v, cur.type), cur.type);
                break;
            }
            case IfStatement ifs:
                if (Truth(ifs.Predicate, tr)) Run(ifs.ThenStatement);
                else if (ifs.ElseStatement != null) Run(ifs.ElseStatement);
                break;
            case WhileStatement ws:
            {
                int guard = 0;
                while (Truth(ws.Predicate, new Translator(this)))
                {
                    // The loop stops with error 50000 after a million passes; SQL Server sets no
                    // such limit on WHILE.
                    if (++guard > 1_000_000) throw new SqlError(50000, "WHILE loop ran too long.");
                    _continueLoop = false;
                    Run(ws.Statement);
                    if (_breakLoop) { _breakLoop = false; break; }
                    if (_return) break;
                }
                break;
            }
            case BeginEndBlockStatement be:
                foreach (var s in be.StatementList.Statements)
                {
                    Run(s);
                    if (_breakLoop || _continueLoop || _return) break;
                }
                break;
            case BreakStatement: _breakLoop = true; break;
            case ContinueStatement: _continueLoop = true; break;
            case ReturnStatement: _return = true; break;
            case BeginTransactionStatement:
                BeginTransaction();
                if (TranCount == 1) _w.EnvChangeBytes(8, BitConverter.GetBytes(_txId), Array.Empty<byte>());
                break;
            case CommitTransactionStatement:
                CommitTransaction();
                if (TranCount == 0) _w.EnvChangeBytes(9, Array.Empty<byte>(), BitConverter.GetBytes(_txId));
                break;
            case RollbackTransactionStatement:
                RollbackTransaction();
                _w.EnvChangeBytes(10, Array.Empty<byte>(), BitConverter.GetBytes(_txId));
                break;
            case PredicateSetStatement ps:
                if ((ps.Options & SetOptions.NoCount) != 0) _noCount = ps.IsOn;
                if ((ps.Options & SetOptions.XactAbort) != 0) _xactAbort = ps.IsOn;
                break;
            case SetCommandStatement sc:
                foreach (var c in sc.Commands)
                {
                    // Of these SET commands only DATEFIRST takes effect. DATEFORMAT, LANGUAGE,
                    // LOCK_TIMEOUT and DEADLOCK_PRIORITY are accepted and not stored, so unlike in
                    // SQL Server they change nothing later in the session.
                    if (c is GeneralSetCommand g && g.CommandType == GeneralSetCommandType.DateFirst)
                        DateFirst = (int)Values.ToLong(Scalar(tr.Expr(g.Parameter), tr));
                    else if (c is GeneralSetCommand g2 && (g2.CommandType == GeneralSetCommandType.DateFormat || g2.CommandType == GeneralSetCommandType.Language
                             || g2.CommandType == GeneralSetCommandType.LockTimeout || g2.CommandType == GeneralSetCommandType.DeadlockPriority)) { }
                    else throw Translator.Unsupported(c);
                }
                break;
            // The isolation level is accepted and not kept, so every session gets SQLite's locking
            // whatever level it sets. In SQL Server the level changes what readers see and what
            // they block on.
            case SetTransactionIsolationLevelStatement: break;
            case SetTextSizeStatement: case SetStatisticsStatement: break; // change no result here
            // SQL Server rejects an explicit value for an identity column with error 544 unless
            // IDENTITY_INSERT is ON for that table. Here such inserts always go through, and the
            // setting itself is not kept.
            case SetIdentityInsertStatement: break; // SQLite takes explicit values for the identity column as they come
            case UseStatement us:
            {
                string old = CurrentDatabase;
                if (Engine.ResolveDatabaseOrNull(us.DatabaseName.Value) == null) throw new SqlError(911, $"Database '{us.DatabaseName.Value}' does not exist. Make sure that the name is entered correctly.");
                CurrentDatabase = Engine.DisplayName(us.DatabaseName.Value);
                _w.EnvChange(1, CurrentDatabase, old);
                break;
            }
            case DeclareTableVariableStatement dtv:
            {
                string name = dtv.Body.VariableName.Value;
                string phys = Translator.TableVariable(name);
                NonQuery("DROP TABLE IF EXISTS " + phys, tr);
                CreateTable(phys, dtv.Body.Definition, name, tr);
                _tableVars.Add(phys);
                _vars[name.TrimStart('@')] = (null, "table");
                break;
            }
            case ExecuteStatement ex when IsExecuteSql(ex):
                RunExecuteSql(ex.ExecuteSpecification, tr);
                break;
            // Every procedure other than sp_executesql ends in 2812 here, system procedures such
            // as sp_help included, whereas SQL Server runs its built-in procedures.
            case ExecuteStatement ex:
            {
                string proc = ex.ExecuteSpecification?.ExecutableEntity is ExecutableProcedureReference epr && epr.ProcedureReference?.ProcedureReference?.Name != null
                    ? epr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value : "?";
                throw new SqlError(2812, $"Could not find stored procedure '{proc}'.");
            }
            case DeclareCursorStatement dc:
                if (dc.CursorDefinition?.Select == null) throw Translator.Unsupported(dc);
                _cursors[dc.Name.Value] = new CursorState { Select = dc.CursorDefinition.Select };
                break;
            case OpenCursorStatement oc:
            {
                // the cursor's rows are read once, when it opens (a static cursor)
                var c = FindCursor(oc.Cursor);
                if (c.Rows != null) throw new SqlError(16905, $"The cursor is already open.");
                string sql = tr.Select(c.Select.QueryExpression, c.Select.WithCtesAndXmlNamespaces, null, null);
                c.Rows = new List<object[]>(); c.Position = 0;
                using var cmd = Command(sql, tr);
                using var r = cmd.ExecuteReader();
                while (r.Read()) { var row = new object[r.FieldCount]; for (int i = 0; i < row.Length; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i); c.Rows.Add(row); }
                break;
            }
            case FetchCursorStatement fc:
            {
                var c = FindCursor(fc.Cursor);
                if (c.Rows == null) throw new SqlError(16917, "Cursor is not open.");
                if (fc.FetchType != null && fc.FetchType.Orientation != FetchOrientation.Next && fc.FetchType.Orientation != FetchOrientation.None) throw Translator.Unsupported(fc, "FETCH other than NEXT");
                if (fc.IntoVariables.Count == 0) throw Translator.Unsupported(fc, "FETCH without INTO");
                if (c.Position >= c.Rows.Count) { FetchStatus = -1; break; }
                var row = c.Rows[c.Position++];
                if (row.Length != fc.IntoVariables.Count) throw new SqlError(16924, "Cursorfetch: The number of variables declared in the INTO list must match that of selected columns.");
                for (int i = 0; i < row.Length; i++)
                {
                    string vn = fc.IntoVariables[i].Name.TrimStart('@');
                    if (!_vars.TryGetValue(vn, out var cur)) throw new SqlError(137, $"Must declare the scalar variable \"{fc.IntoVariables[i].Name}\".");
                    _vars[vn] = (Values.Coerce(row[i], cur.type), cur.type);
                }
                FetchStatus = 0;
                break;
            }
            case CloseCursorStatement cc:
                FindCursor(cc.Cursor).Rows = null;
                break;
            case DeallocateCursorStatement dac:
                FindCursor(dac.Cursor);
                _cursors.Remove(dac.Cursor.Name.Value);
                break;
            case PrintStatement pr:
                _w.Info(0, Values.ToText(Scalar(tr.Expr(pr.Expression), tr)) ?? "", 0, 1);
                break;
            default:
                throw Translator.Unsupported(st);
        }
    }

    readonly List<string> _tableVars = new();

    // cursors of the connection (DECLARE c CURSOR FOR SELECT ...; OPEN; FETCH NEXT ... INTO; CLOSE; DEALLOCATE)
    sealed class CursorState { public SelectStatement Select; public List<object[]> Rows; public int Position; }
    readonly Dictionary<string, CursorState> _cursors = new(StringComparer.OrdinalIgnoreCase);
    public int FetchStatus { get; private set; } = -1;

    CursorState FindCursor(CursorId id)
    {
        if (id.IsGlobal || id.Name.ValueExpression != null) throw Translator.Unsupported(id, "cursor variable or GLOBAL cursor");
        return _cursors.TryGetValue(id.Name.Value, out var c) ? c : throw new SqlError(16916, $"A cursor with the name '{id.Name.Value}' does not exist.");
    }

    static bool IsExecuteSql(ExecuteStatement ex) =>
        ex.ExecuteSpecification?.ExecutableEntity is ExecutableProcedureReference p &&
        p.ProcedureReference?.ProcedureReference?.Name?.BaseIdentifier.Value.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) == true;

    // EXEC sp_executesql @stmt, N'@a int, @b nvarchar(10)', @a = 1, @b = 'x': the statement runs with its own variables
    void RunExecuteSql(ExecuteSpecification spec, Translator tr)
    {
        var p = (ExecutableProcedureReference)spec.ExecutableEntity;
        var args = p.Parameters;
        if (args.Count == 0) throw new SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.");
        string stmt = Values.ToText(Scalar(tr.Expr(args[0].ParameterValue), tr));
        var decls = new List<(string name, string type)>();
        if (args.Count > 1)
        {
            string def = Values.ToText(Scalar(tr.Expr(args[1].ParameterValue), tr)) ?? "";
            foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(def, @"@(\w+)\s+([A-Za-z]+(\s*\([^)]*\))?)"))
                decls.Add((m.Groups[1].Value, m.Groups[2].Value.Replace(" ", "")));
        }
        var inner = new Dictionary<string, (object, string)>(StringComparer.OrdinalIgnoreCase);
        for (int i = 2; i < args.Count; i++)
        {
            if (args[i].IsOutput) throw Translator.Unsupported(args[i], "OUTPUT parameter");
            string name = args[i].Variable?.Name.TrimStart('@') ?? (i - 2 < decls.Count ? decls[i - 2].name : null);
            if (name == null) throw new SqlError(8144, "Procedure or function has too many arguments specified.");
            var type = decls.FirstOrDefault(d => d.name.Equals(name, StringComparison.OrdinalIgnoreCase)).type;
            if (type == null) throw new SqlError(8145, $"@{name} is not a parameter for procedure sp_executesql.");
            inner[name] = (Values.Coerce(Scalar(tr.Expr(args[i].ParameterValue), tr), type), type);
        }
        foreach (var d in decls) if (!inner.ContainsKey(d.name)) inner[d.name] = (null, d.type);
        var saved = _vars;
        _vars = inner;
        try
        {
            var frag = new TSql160Parser(true).Parse(new StringReader(stmt ?? ""), out var errors);
            if (errors.Count > 0) throw new SqlError(102, $"Incorrect syntax near '{Near(stmt, errors[0])}'.");
            foreach (var batch in ((TSqlScript)frag).Batches)
                foreach (var st in batch.Statements) { Run(st); if (_return) break; }
            _return = false;
        }
        finally { _vars = saved; }
    }

    static object Assign(object cur, object v, AssignmentKind kind)
    {
        if (kind == AssignmentKind.Equals) return v;
        if (cur == null || v == null) return null;
        return kind switch
        {
            AssignmentKind.AddEquals => cur is string || v is string ? Values.ToText(cur) + Values.ToText(v) : Functions.Add(cur, v),
            AssignmentKind.SubtractEquals => Functions.Sub(cur, v),
            AssignmentKind.MultiplyEquals => cur is double || v is double ? Values.ToDouble(cur) * Values.ToDouble(v) : Values.ToLong(cur) * Values.ToLong(v),
            _ => throw new SqlError(102, "Incorrect syntax near the assignment operator.")
        };
    }

    bool Truth(BooleanExpression b, Translator tr) => Values.ToLong(Scalar("SELECT CASE WHEN " + tr.Bool(b) + " THEN 1 ELSE 0 END", tr, true)) == 1;

    SqliteCommand Command(string sql, Translator tr)
    {
        var cmd = _db.CreateCommand();
        cmd.CommandText = sql;
        foreach (var n in tr.UsedVariables)
            cmd.Parameters.AddWithValue(Translator.VarParam(n), _vars[n].value ?? DBNull.Value);
        return cmd;
    }

    object Scalar(string exprOrSelect, Translator tr, bool isSelect = false)
    {
        using var cmd = Command(isSelect ? exprOrSelect : "SELECT " + exprOrSelect, tr);
        var v = cmd.ExecuteScalar();
        return v is DBNull ? null : v;
    }

    int NonQuery(string sql, Translator tr)
    {
        using var cmd = Command(sql, tr);
        return cmd.ExecuteNonQuery();
    }

    public void CheckTable(string phys, SchemaObjectName n) { }

    bool TableExists(string phys)
    {
        var (schema, name) = SplitPhys(phys);
        using var cmd = _db.CreateCommand();
        cmd.CommandText = $"SELECT count(*) FROM {schema}.sqlite_master WHERE type IN ('table','view') AND name = $n";
        cmd.Parameters.AddWithValue("$n", name);
        return (long)cmd.ExecuteScalar() > 0;
    }

    static (string, string) SplitPhys(string phys)
    {
        if (phys.StartsWith("temp.")) return ("temp", phys.Substring(5).Trim('"'));
        return ("main", phys.Trim('"'));
    }

    // declared T-SQL types of a table's columns, in order
    public List<(string name, string type, bool identity)> Columns(string phys)
    {
        var (schema, name) = SplitPhys(phys);
        var list = new List<(string, string, bool)>();
        using var cmd = _db.CreateCommand();
        cmd.CommandText = $"PRAGMA {schema}.table_info({Translator.Q(name)})";
        using var r = cmd.ExecuteReader();
        while (r.Read()) list.Add((r.GetString(1), r.GetString(2), r.GetInt64(5) == 1 && r.GetString(2).Equals("integer", StringComparison.OrdinalIgnoreCase)));
        return list;
    }

    // ---------------- SELECT ----------------
    void RunSelect(SelectStatement ss, Translator tr)
    {
        if (ss.ComputeClauses.Count > 0 || ss.OptimizerHints.Count > 0 && false) throw Translator.Unsupported(ss);
        if (ss.Into != null) { RunSelectInto(ss, tr); return; }
        var names = new List<string>(); var hints = new List<string>();
        string sql = tr.Select(ss.QueryExpression, ss.WithCtesAndXmlNamespaces, names, hints);
        bool assigns = ss.QueryExpression is QuerySpecification q && q.SelectElements.Any(e => e is SelectSetVariable);
        if (assigns)
        {
            var qs = (QuerySpecification)ss.QueryExpression;
            if (qs.SelectElements.Any(e => e is not SelectSetVariable)) throw new SqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.");
            foreach (var e in qs.SelectElements.Cast<SelectSetVariable>())
                if (!_vars.ContainsKey(e.Variable.Name.TrimStart('@'))) throw new SqlError(137, $"Must declare the scalar variable \"{e.Variable.Name}\".");
            using var cmd = Command(sql, tr);
            using var r = cmd.ExecuteReader();
            long n = 0;
            while (r.Read())
            {
                n++;
                int i = 0;
                foreach (var e in qs.SelectElements.Cast<SelectSetVariable>())
                {
                    string vn = e.Variable.Name.TrimStart('@');
                    var cur = _vars[vn];
                    object v = r.IsDBNull(i) ? null : r.GetValue(i);
                    _vars[vn] = (Values.Coerce(Assign(cur.value, v, e.AssignmentKind), cur.type), cur.type);
                    i++;
                }
            }
            LastRowCount = n;
            return;
        }
        SendResult(sql, tr, names, hints);
    }

    void SendResult(string sql, Translator tr, List<string> names, List<string> hints)
    {
        using var cmd = Command(sql, tr);
        using var r = cmd.ExecuteReader();
        int n = r.FieldCount;
        var decl = new string[n];
        for (int i = 0; i < n; i++) decl[i] = r.GetDataTypeName(i);
        if (Environment.GetEnvironmentVariable("SQLSTANDIN_DEBUG") != null) Console.Error.WriteLine(sql + " => " + string.Join(",", decl));
        var rows = new List<object[]>();
        while (r.Read())
        {
            var row = new object[n];
            for (int i = 0; i < n; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
            rows.Add(row);
        }
        bool namesMatch = names != null && names.Count == n && !names.Contains(null);
        var cols = new List<ResultColumn>();
        for (int i = 0; i < n; i++)
        {
            string name = namesMatch ? names[i] : Translator.Shown(r.GetName(i));
            if (name.StartsWith("__noname")) name = "";
            string hint = namesMatch && hints != null ? hints[i] : null;
            cols.Add(ColumnOf(name, decl[i], hint, rows, i));
        }
        _w.ColMetadata(cols);
        foreach (var row in rows)
        {
            for (int i = 0; i < n; i++)
                if (row[i] != null && cols[i].Kind == ColKind.DateTime && row[i] is string s && !Values.TryParseDate(s, 0, out _)) row[i] = null;
            _w.Row(cols, row);
        }
        DoneCount(0xC1, rows.Count, true);
    }

    // result column type: declared column type, else the type the tree tells, else the values
    static ResultColumn ColumnOf(string name, string decl, string hint, List<object[]> rows, int i)
    {
        ResultColumn c = null;
        bool generic = decl is "INTEGER" or "REAL" or "TEXT" or "BLOB" or "" or null;
        if (!generic) c = Values.ColumnFor(decl, name);
        if (c == null && hint != null && hint != "varchar(8000)")
        {
            c = Values.ColumnFor(hint, name);
            if (c != null && !rows.All(r => Fits(r[i], c.Kind))) c = null;
        }
        if (c != null)
        {
            if (c.Kind == ColKind.NVarChar && rows.Any(r => r[i] != null && Values.ToText(r[i]).Length * 2 > c.MaxBytes)) c.Kind = ColKind.NVarCharMax;
            return c;
        }
        // When neither the declared type nor a usable hint settles the type, it is guessed from
        // the returned values. All null gives int; whole numbers give int or bigint by range
        // (3000000000 gives bigint); any fraction gives float. The same query can thus report
        // different TDS types for different rows, while SQL Server fixes a column's type from the
        // query alone.
        var vals = rows.Select(r => r[i]).Where(v => v != null).ToList();
        if (vals.Count == 0) return hint == "varchar(8000)" ? Values.ColumnFor("nvarchar(4000)", name) : new ResultColumn { Name = name, Kind = ColKind.Int };
        if (vals.All(v => v is long)) return new ResultColumn { Name = name, Kind = vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue) ? ColKind.Int : ColKind.BigInt };
        if (vals.All(v => v is long || v is double)) return new ResultColumn { Name = name, Kind = ColKind.Float };
        if (vals.All(v => v is byte[])) return new ResultColumn { Name = name, Kind = ColKind.VarBinaryMax };
        if (vals.All(v => v is string s && Values.LooksLikeStoredDate(s))) return new ResultColumn { Name = name, Kind = ColKind.DateTime };
        int max = vals.Max(v => Values.ToText(v).Length);
        return max > 4000 ? new ResultColumn { Name = name, Kind = ColKind.NVarCharMax } : new ResultColumn { Name = name, Kind = ColKind.NVarChar, MaxBytes = 8000 };
    }

    // a value that a column of the hinted kind can carry
    static bool Fits(object v, ColKind k) => v == null || k switch
    {
        ColKind.Int or ColKind.SmallInt or ColKind.TinyInt or ColKind.BigInt or ColKind.Bit => v is long || v is double d && d == Math.Floor(d),
        ColKind.Float or ColKind.Real or ColKind.Decimal or ColKind.Money => v is long || v is double,
        ColKind.DateTime => v is string s && Values.TryParseDate(s, 0, out _),
        ColKind.VarBinary or ColKind.VarBinaryMax => v is byte[],
        _ => v is not byte[]
    };

    void RunSelectInto(SelectStatement ss, Translator tr)
    {
        string target = tr.Table(ss.Into);
        var names = new List<string>(); var hints = new List<string>();
        string sql = tr.Select(ss.QueryExpression, ss.WithCtesAndXmlNamespaces, names, hints);
        if (TableExists(target)) throw new SqlError(2714, $"There is already an object named '{ss.Into.BaseIdentifier.Value}' in the database.");
        // column types: declared types of the query's columns, else hints, else what the values turn out to be
        var cols = new List<string>();
        // Only the first 200 rows of the query decide the new table's column types; rows past the
        // 200th play no part in the guess. SQL Server takes those types from the query itself.
        using (var cmd = Command("SELECT * FROM (" + sql + ") LIMIT 200", tr))
        using (var r = cmd.ExecuteReader())
        {
            int n = r.FieldCount;
            var rows = new List<object[]>();
            var decl = Enumerable.Range(0, n).Select(r.GetDataTypeName).ToArray();
            while (r.Read()) { var row = new object[n]; for (int i = 0; i < n; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i); rows.Add(row); }
            bool namesMatch = names.Count == n && !names.Contains(null);
            for (int i = 0; i < n; i++)
            {
                string name = Translator.Shown(r.GetName(i));
                if (name.StartsWith("__noname")) throw new SqlError(1038, "An object or column name is missing or empty. For SELECT INTO statements, verify each column has a name.");
                var c = ColumnOf(name, decl[i], namesMatch ? hints[i] : null, rows, i);
                // No column of the new table is made an identity column, while SQL Server's SELECT
                // INTO usually copies a source column's IDENTITY property.
                cols.Add(Translator.Q(name) + " " + StorageType(c)); // folded like every other identifier
            }
        }
        string create = (target.StartsWith("temp.") ? "CREATE TEMP TABLE " + target.Substring(5) : "CREATE TABLE " + target) + " (" + string.Join(", ", cols) + ")";
        NonQuery(create, new Translator(this));
        Engine.Learn(target, cols);
        int count = NonQuery("INSERT INTO " + target + " " + sql, tr);
        DoneCount(0xC3, count, true);
    }

    static string StorageType(ResultColumn c) => c.Kind switch
    {
        ColKind.Int => "int",
        ColKind.BigInt => "bigint",
        ColKind.SmallInt => "smallint",
        ColKind.TinyInt => "tinyint",
        ColKind.Bit => "bit",
        ColKind.Float => "float",
        ColKind.Real => "real",
        ColKind.DateTime => "datetime_text",
        ColKind.Decimal => $"decimal_real_{c.Precision}_{c.Scale}",
        ColKind.Money => "money_real",
        ColKind.NVarChar => $"nvarchar_{Math.Max(1, c.MaxBytes / 2)} COLLATE TSQL",
        ColKind.NVarCharMax => "nvarchar_max COLLATE TSQL",
        ColKind.Guid => "uniqueidentifier_text COLLATE TSQL",
        _ => "varbinary"
    };

    // ---------------- INSERT / UPDATE / DELETE / MERGE ----------------
    void RunInsert(InsertStatement ins, Translator tr)
    {
        var spec = ins.InsertSpecification;
        if (spec.OutputClause != null || spec.OutputIntoClause != null) throw Translator.Unsupported(spec.OutputClause ?? (TSqlFragment)spec.OutputIntoClause, "OUTPUT");
        string target, display;
        if (spec.Target is NamedTableReference nt) { target = tr.Table(nt.SchemaObject); display = nt.SchemaObject.BaseIdentifier.Value; }
        else if (spec.Target is VariableTableReference vt) { target = Translator.TableVariable(vt.Variable.Name); display = vt.Variable.Name; }
        else throw Translator.Unsupported(spec.Target);
        var tcols = Columns(target);
        if (tcols.Count == 0) throw new SqlError(208, $"Invalid object name '{display}'.");
        List<string> colNames = spec.Columns.Count > 0
            ? spec.Columns.Select(c => c.MultiPartIdentifier.Identifiers.Last().Value).ToList()
            : tcols.Where(c => !c.identity).Select(c => c.name).ToList();
        foreach (var cn in colNames)
            if (!tcols.Any(c => c.name.Equals(cn, StringComparison.OrdinalIgnoreCase))) throw new SqlError(207, $"Invalid column name '{cn}'.");
        string withSql = "";
        if (ins.WithCtesAndXmlNamespaces != null)
        {
            withSql = tr.Select(new QuerySpecification { SelectElements = { new SelectScalarExpression { Expression = new IntegerLiteral { Value = "1" } } } }, ins.WithCtesAndXmlNamespaces, null, null);
            withSql = withSql.Substring(0, withSql.LastIndexOf("SELECT 1", StringComparison.Ordinal));
        }
        string colList = "(" + string.Join(", ", colNames.Select(Translator.Q)) + ")";
        string typeOf(int i) => tcols.First(c => c.name.Equals(colNames[i], StringComparison.OrdinalIgnoreCase)).type;
        string source;
        switch (spec.InsertSource)
        {
            case ValuesInsertSource vs:
                if (vs.IsDefaultValues) { source = "DEFAULT VALUES"; colList = ""; break; }
                foreach (var rv in vs.RowValues)
                    if (rv.ColumnValues.Count != colNames.Count) throw new SqlError(110, "There are fewer columns in the INSERT statement than values specified in the VALUES clause.");
                source = "VALUES " + string.Join(", ", vs.RowValues.Select(rv => "(" + string.Join(", ", rv.ColumnValues.Select((v, i) => StoreExpr(tr.Expr(v), typeOf(i), v))) + ")"));
                break;
            case SelectInsertSource ss:
            {
                string inner = tr.Query(ss.Select, null, null);
                var types = colNames.Select((c, i) => typeOf(i)).ToList();
                source = types.Any(t => StoreExpr("x", t, null) != "x") ? ConvertedSelect(inner, types) : inner;
                break;
            }
            default: throw Translator.Unsupported(spec.InsertSource, "INSERT ... EXEC");
        }
        int count = NonQuery(withSql + "INSERT INTO " + target + " " + colList + " " + source, tr);
        if (tcols.Any(c => c.identity))
        {
            using var cmd = _db.CreateCommand();
            cmd.CommandText = "SELECT last_insert_rowid()";
            LastIdentity = (long)cmd.ExecuteScalar();
        }
        DoneCount(0xC3, count, true);
    }

    // SELECT over a query whose columns are converted to the given column types (by position)
    static string ConvertedSelect(string inner, List<string> types)
    {
        // SQLite names the columns of a VALUES row column1..N: a leading empty VALUES row fixes the names
        var sb = new System.Text.StringBuilder("SELECT ");
        sb.Append(string.Join(", ", types.Select((t, i) => StoreExpr("__s.column" + (i + 1), t, null))));
        sb.Append(" FROM (SELECT " + string.Join(", ", types.Select((_, i) => "NULL AS column" + (i + 1))) + " WHERE 0 UNION ALL SELECT * FROM (" + inner + ")) AS __s");
        return sb.ToString();
    }

    // a value stored into a column of the given declared type (dates normalised, text left as it is)
    static string StoreExpr(string expr, string declType, ScalarExpression original)
    {
        string t = declType.ToLowerInvariant();
        if (original is NullLiteral || original is IntegerLiteral && !t.StartsWith("datetime")) return expr;
        if (t.StartsWith("datetime") || t.StartsWith("date") || t.StartsWith("smalldatetime")) return "tsql_convert('datetime', " + expr + ", 0)";
        if (t.StartsWith("bit")) return "tsql_convert('bit', " + expr + ", 0)";
        // numbers are checked and converted as SQL Server converts them on the way in
        if (t == "int" || t == "bigint" || t == "smallint" || t == "tinyint") return original is IntegerLiteral ? expr : "tsql_convert('int', " + expr + ", 0)";
        if (t == "float" || t == "real" || t.StartsWith("decimal") || t.StartsWith("money")) return original is IntegerLiteral or NumericLiteral or RealLiteral ? expr : "tsql_convert('float', " + expr + ", 0)";
        return expr;
    }

    void RunUpdate(UpdateSpecification spec, WithCtesAndXmlNamespaces with, Translator tr)
    {
        if (spec.OutputClause != null || spec.OutputIntoClause != null || spec.TopRowFilter != null) throw Translator.Unsupported(spec, "UPDATE option");
        if (with != null) throw Translator.Unsupported(with);
        var (phys, alias, rest) = ResolveTarget(spec.Target, spec.FromClause, tr);
        var tcols = Columns(phys);
        if (tcols.Count == 0) throw new SqlError(208, $"Invalid object name '{ShowName(phys)}'.");
        var sets = new List<string>();
        var varSets = new List<AssignmentSetClause>();
        foreach (var sc in spec.SetClauses)
        {
            if (sc is not AssignmentSetClause a) throw Translator.Unsupported(sc);
            if (a.Variable != null) { varSets.Add(a); if (a.Column == null) continue; }
            string col = a.Column.MultiPartIdentifier.Identifiers.Last().Value;
            var tc = tcols.FirstOrDefault(c => c.name.Equals(col, StringComparison.OrdinalIgnoreCase));
            if (tc.name == null) throw new SqlError(207, $"Invalid column name '{col}'.");
            string val = tr.Expr(a.NewValue);
            if (a.AssignmentKind == AssignmentKind.AddEquals) val = "tsql_add(" + Translator.Q(col) + ", " + val + ")";
            else if (a.AssignmentKind == AssignmentKind.SubtractEquals) val = "tsql_sub(" + Translator.Q(col) + ", " + val + ")";
            else if (a.AssignmentKind != AssignmentKind.Equals) throw Translator.Unsupported(a);
            sets.Add(Translator.Q(col) + " = " + StoreExpr(val, tc.type, a.NewValue));
        }
        if (varSets.Count > 0) throw Translator.Unsupported(spec, "UPDATE SET @variable");
        string where = spec.WhereClause != null ? tr.Bool(spec.WhereClause.SearchCondition) : null;
        if (spec.WhereClause?.Cursor != null) throw Translator.Unsupported(spec.WhereClause);
        string sql = "UPDATE " + phys + " AS " + Translator.Q(alias) + " SET " + string.Join(", ", sets);
        sql += RestAsFromWhere(rest, where, tr);
        int count = NonQuery(sql, tr);
        DoneCount(0xC5, count, true);
    }

    void RunDelete(DeleteSpecification spec, WithCtesAndXmlNamespaces with, Translator tr)
    {
        if (spec.OutputClause != null || spec.OutputIntoClause != null || spec.TopRowFilter != null) throw Translator.Unsupported(spec, "DELETE option");
        if (with != null) throw Translator.Unsupported(with);
        var (phys, alias, rest) = ResolveTarget(spec.Target, spec.FromClause, tr);
        string where = spec.WhereClause != null ? tr.Bool(spec.WhereClause.SearchCondition) : null;
        string sql;
        if (rest == null)
            sql = "DELETE FROM " + phys + " AS " + Translator.Q(alias) + (where != null ? " WHERE " + where : "");
        else
            sql = "DELETE FROM " + phys + " WHERE rowid IN (SELECT " + Translator.Q(alias) + ".rowid FROM " + phys + " AS " + Translator.Q(alias) + RestAsFromWhere(rest, where, tr, true) + ")";
        int count = NonQuery(sql, tr);
        DoneCount(0xC4, count, true);
    }

    // the target of UPDATE/DELETE (a table or an alias in FROM) and the rest of FROM as join pieces
    (string phys, string alias, List<(TableReference tref, BooleanExpression on, QualifiedJoinType kind)> rest) ResolveTarget(TableReference target, FromClause from, Translator tr)
    {
        if (target is VariableTableReference vtr)
        {
            if (from != null && from.TableReferences.Count > 0) throw Translator.Unsupported(target, "table variable with FROM");
            return (Translator.TableVariable(vtr.Variable.Name), vtr.Variable.Name, null);
        }
        if (target is not NamedTableReference nt) throw Translator.Unsupported(target);
        if (from == null || from.TableReferences.Count == 0)
            return (tr.Table(nt.SchemaObject), nt.Alias?.Value ?? nt.SchemaObject.BaseIdentifier.Value, null);
        // flatten FROM into (table, join condition)
        var flat = new List<(TableReference, BooleanExpression, QualifiedJoinType)>();
        void Flatten(TableReference t, BooleanExpression on, QualifiedJoinType k)
        {
            if (t is QualifiedJoin qj)
            {
                Flatten(qj.FirstTableReference, on, k);
                Flatten(qj.SecondTableReference, qj.SearchCondition, qj.QualifiedJoinType);
            }
            else if (t is UnqualifiedJoin uj && uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin)
            {
                Flatten(uj.FirstTableReference, on, k);
                Flatten(uj.SecondTableReference, null, QualifiedJoinType.Inner);
            }
            else flat.Add((t, on, k));
        }
        foreach (var t in from.TableReferences) Flatten(t, null, QualifiedJoinType.Inner);
        string tname = nt.SchemaObject.BaseIdentifier.Value;
        int idx = flat.FindIndex(f => f.Item1 is NamedTableReference n &&
            ((n.Alias != null && n.Alias.Value.Equals(tname, StringComparison.OrdinalIgnoreCase) && nt.SchemaObject.SchemaIdentifier == null) ||
             (n.Alias == null && n.SchemaObject.BaseIdentifier.Value.Equals(tname, StringComparison.OrdinalIgnoreCase))));
        if (idx < 0)
        {
            // UPDATE t SET ... FROM other WHERE ...: t is not in FROM
            return (tr.Table(nt.SchemaObject), tname, flat);
        }
        var self = (NamedTableReference)flat[idx].Item1;
        if (idx != 0 && flat[idx].Item3 != QualifiedJoinType.Inner) throw Translator.Unsupported(target, "UPDATE/DELETE through an outer join");
        var rest = flat.Where((_, i) => i != idx).ToList();
        if (idx != 0 && flat[idx].Item2 != null) rest.Add((null, flat[idx].Item2, QualifiedJoinType.Inner));
        if (rest.Count > 0 && idx == 0 && rest[0].Item3 == QualifiedJoinType.Inner && rest[0].Item1 != null)
        {
            // the first joined table's ON becomes part of WHERE
        }
        return (tr.Table(self.SchemaObject), self.Alias?.Value ?? self.SchemaObject.BaseIdentifier.Value, rest.Count == 0 ? null : rest);
    }

    string RestAsFromWhere(List<(TableReference tref, BooleanExpression on, QualifiedJoinType kind)> rest, string where, Translator tr, bool joinStyle = false)
    {
        if (rest == null) return where != null ? " WHERE " + where : "";
        var conds = new List<string>();
        var sb = new System.Text.StringBuilder();
        bool first = true;
        foreach (var (t, on, kind) in rest)
        {
            if (t == null) { conds.Add(tr.Bool(on)); continue; }
            if (first && !joinStyle)
            {
                sb.Append(" FROM " + tr.TableRef(t));
                if (on != null) conds.Add(tr.Bool(on));
                first = false; continue;
            }
            if (kind == QualifiedJoinType.Inner || on == null)
            {
                sb.Append((joinStyle && first ? " " : " ") + "INNER JOIN " + tr.TableRef(t) + " ON " + (on != null ? tr.Bool(on) : "1"));
            }
            else if (kind == QualifiedJoinType.LeftOuter)
            {
                if (first && !joinStyle) throw Translator.Unsupported(t, "outer join first in UPDATE FROM");
                sb.Append(" LEFT JOIN " + tr.TableRef(t) + " ON " + tr.Bool(on));
            }
            else throw Translator.Unsupported(t, "join kind in UPDATE/DELETE");
            first = false;
        }
        if (where != null) conds.Add(where);
        return sb + (conds.Count > 0 ? " WHERE " + string.Join(" AND ", conds.Select(c => "(" + c + ")")) : "");
    }

    void RunMerge(MergeSpecification m, Translator tr)
    {
        if (m.Target is not NamedTableReference nt) throw Translator.Unsupported(m.Target);
        if (m.OutputClause != null) throw Translator.Unsupported(m.OutputClause);
        string phys = tr.Table(nt.SchemaObject);
        string talias = m.TableAlias?.Value ?? nt.Alias?.Value ?? nt.SchemaObject.BaseIdentifier.Value;
        var tcols = Columns(phys);
        string src = m.TableReference is QueryDerivedTable { Columns.Count: > 0 } ? null : tr.TableRef(m.TableReference);
        string srcAlias = m.TableReference switch
        {
            NamedTableReference s => s.Alias?.Value ?? s.SchemaObject.BaseIdentifier.Value,
            QueryDerivedTable q => q.Alias.Value,
            InlineDerivedTable i => i.Alias.Value,
            _ => throw Translator.Unsupported(m.TableReference)
        };
        if (m.TableReference is QueryDerivedTable qdt && qdt.Columns.Count > 0)
        {
            // USING (SELECT ...) AS source (a, b): name the columns
            var inner = tr.Query(qdt.QueryExpression, null, null);
            src = "(SELECT " + string.Join(", ", qdt.Columns.Select((c, i) => "column" + (i + 1) + " AS " + Translator.Q(c.Value))) +
                  " FROM (SELECT " + string.Join(", ", qdt.Columns.Select((_, i) => "NULL AS column" + (i + 1))) + " WHERE 0 UNION ALL " + inner + ")) AS " + Translator.Q(srcAlias);
        }
        string on = tr.Bool(m.SearchCondition);
        int total = 0;
        // MATCHED updates and deletes first, then NOT MATCHED inserts (rows inserted here are not matched again)
        var matchedSet = new HashSet<long>();
        // Each action clause runs as its own statement over all rows that meet it, so a row that
        // meets two WHEN MATCHED clauses can be changed by both. A target row that matches several
        // source rows is updated from one of them, without error. SQL Server applies only the
        // first clause a row meets, and raises error 8672 when one target row matches more than
        // one source row.
        foreach (var ac in m.ActionClauses)
        {
            string extra = ac.SearchCondition != null ? " AND " + tr.Bool(ac.SearchCondition) : "";
            switch (ac.Condition)
            {
                case MergeCondition.Matched:
                    if (ac.Action is UpdateMergeAction ua)
                    {
                        var sets = ua.SetClauses.Cast<AssignmentSetClause>().Select(a =>
                        {
                            string col = a.Column.MultiPartIdentifier.Identifiers.Last().Value;
                            var tc = tcols.First(c => c.name.Equals(col, StringComparison.OrdinalIgnoreCase));
                            return Translator.Q(col) + " = " + StoreExpr(tr.Expr(a.NewValue), tc.type, a.NewValue);
                        });
                        total += NonQuery("UPDATE " + phys + " AS " + Translator.Q(talias) + " SET " + string.Join(", ", sets) + " FROM " + src + " WHERE " + on + extra, tr);
                    }
                    else if (ac.Action is DeleteMergeAction)
                        total += NonQuery("DELETE FROM " + phys + " WHERE rowid IN (SELECT " + Translator.Q(talias) + ".rowid FROM " + phys + " AS " + Translator.Q(talias) + " INNER JOIN " + src + " ON " + on + extra + ")", tr);
                    else throw Translator.Unsupported(ac.Action);
                    break;
                case MergeCondition.NotMatched: case MergeCondition.NotMatchedByTarget:
                {
                    if (ac.Action is not InsertMergeAction ia || ia.Source is not ValuesInsertSource vs || vs.RowValues.Count != 1) throw Translator.Unsupported(ac.Action);
                    var cols = ia.Columns.Select(c => c.MultiPartIdentifier.Identifiers.Last().Value).ToList();
                    var vals = vs.RowValues[0].ColumnValues.Select((v, i) => StoreExpr(tr.Expr(v), tcols.First(c => c.name.Equals(cols[i], StringComparison.OrdinalIgnoreCase)).type, v));
                    total += NonQuery("INSERT INTO " + phys + " (" + string.Join(", ", cols.Select(Translator.Q)) + ") SELECT " + string.Join(", ", vals) +
                                      " FROM " + src + " WHERE NOT EXISTS (SELECT 1 FROM " + phys + " AS " + Translator.Q(talias) + " WHERE " + on + ")" + extra, tr);
                    break;
                }
                default: throw Translator.Unsupported(ac, "WHEN NOT MATCHED BY SOURCE");
            }
        }
        DoneCount(0xC5, total, true);
    }

    // ---------------- CREATE TABLE ----------------
    void RunCreateTable(CreateTableStatement ct, Translator tr)
    {
        string phys = tr.Table(ct.SchemaObjectName);
        if (TableExists(phys)) throw new SqlError(2714, $"There is already an object named '{ct.SchemaObjectName.BaseIdentifier.Value}' in the database.");
        CreateTable(phys, ct.Definition, ct.SchemaObjectName.BaseIdentifier.Value, tr);
    }

    void CreateTable(string phys, TableDefinition def, string display, Translator tr)
    {
        bool temp = phys.StartsWith("temp.");
        bool hasIdentity = def.ColumnDefinitions.Any(c => c.IdentityOptions != null);
        var parts = new List<string>();
        foreach (var c in def.ColumnDefinitions)
        {
            if (c.ComputedColumnExpression != null) throw Translator.Unsupported(c, "computed column");
            string type = Translator.TypeName(c.DataType);
            var sb = new System.Text.StringBuilder(Translator.Q(c.ColumnIdentifier.Value) + " ");
            // IDENTITY(seed, increment) is read only as a flag: the column counts from 1 by 1, as
            // SQLite's AUTOINCREMENT does. SQL Server starts at the seed and steps by the
            // increment; IDENTITY(100,10) gives 100, 110, 120 there.
            if (c.IdentityOptions != null) { sb.Append("integer PRIMARY KEY AUTOINCREMENT"); parts.Add(sb.ToString()); continue; }
            sb.Append(SqliteType(type));
            // Only NOT NULL and UNIQUE or PRIMARY KEY are taken from a column's constraints. A
            // column-level CHECK or FOREIGN KEY is dropped without error and never enforced, as
            // SQL Server would enforce it. A primary key turned into UNIQUE here takes NULLs,
            // several of them, which SQL Server refuses in a key column. Even a plain UNIQUE lets
            // in several NULLs, where SQL Server allows one.
            foreach (var con in c.Constraints)
            {
                if (con is NullableConstraintDefinition nc && !nc.Nullable) sb.Append(" NOT NULL");
                else if (con is UniqueConstraintDefinition uc)
                    sb.Append(uc.IsPrimaryKey ? (hasIdentity ? " UNIQUE" : " PRIMARY KEY") : " UNIQUE");
            }
            if (c.DefaultConstraint != null) sb.Append(" DEFAULT (" + DefaultExpr(c.DefaultConstraint.Expression, tr) + ")");
            parts.Add(sb.ToString());
        }
        // FOREIGN KEY and CHECK table constraints are accepted and then dropped, so unlike in SQL
        // Server no insert or update is ever checked against them.
        foreach (var tc in def.TableConstraints)
        {
            if (tc is UniqueConstraintDefinition uc)
            {
                string cols = string.Join(", ", uc.Columns.Select(x => Translator.Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value)));
                parts.Add((uc.IsPrimaryKey && !hasIdentity ? "PRIMARY KEY (" : "UNIQUE (") + cols + ")");
            }
            else if (tc is DefaultConstraintDefinition) { }
            else if (tc is ForeignKeyConstraintDefinition || tc is CheckConstraintDefinition) { }
            else throw Translator.Unsupported(tc);
        }
        string sql = (temp ? "CREATE TEMP TABLE " + phys.Substring(5) : "CREATE TABLE " + phys) + " (" + string.Join(", ", parts) + ")";
        NonQuery(sql, tr);
        Engine.Learn(phys, parts);
    }

    static string DefaultExpr(ScalarExpression e, Translator tr)
    {
        while (e is ParenthesisExpression p) e = p.Expression;
        if (e is FunctionCall fc && (fc.FunctionName.Value.Equals("getdate", StringComparison.OrdinalIgnoreCase) || fc.FunctionName.Value.Equals("sysdatetime", StringComparison.OrdinalIgnoreCase)))
            return "strftime('%Y-%m-%d %H:%M:%f', 'now', 'localtime')";
        if (e is FunctionCall nf && nf.FunctionName.Value.Equals("newid", StringComparison.OrdinalIgnoreCase))
            return "upper(substr(hex(randomblob(4)),1,8) || '-' || substr(hex(randomblob(2)),1,4) || '-' || substr(hex(randomblob(2)),1,4) || '-' || substr(hex(randomblob(2)),1,4) || '-' || hex(randomblob(6)))";
        return tr.Expr(e);
    }

    // the SQLite column type for a T-SQL type: the T-SQL name, marked so that SQLite gives it the right affinity
    public static string SqliteType(string type)
    {
        // SQLite keeps a declared type's name but drops its "(n)", so length, precision and scale go into the name
        var (b, len, sc) = Values.SplitType(type);
        string args = len == -1 ? "" : len == -2 ? "_max" : b is "decimal" or "numeric" ? $"_{len}_{sc}" : $"_{len}";
        return b switch
        {
            "decimal" or "numeric" => "decimal_real" + (len > 0 ? $"_{len}_{sc}" : ""),
            "money" or "smallmoney" => b + "_real",
            "float" => "float",
            "datetime" or "date" or "smalldatetime" or "datetime2" or "datetimeoffset" or "time" => b + "_text",
            "char" or "varchar" or "nchar" or "nvarchar" or "text" or "ntext" or "sysname" or "xml" => b + args + " COLLATE TSQL",
            "uniqueidentifier" => "uniqueidentifier_text COLLATE TSQL",
            "geometry" or "geography" => b + "_text",
            "int" or "bigint" or "smallint" or "tinyint" or "bit" or "real" or "varbinary" or "binary" or "image" => b + args,
            "integer" => "int",
            _ => throw new SqlError(2715, $"Column, parameter, or variable: Cannot find data type {type}.")
        };
    }
}
