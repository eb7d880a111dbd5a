// Stand-in for SQL Server: turns a ScriptDom T-SQL tree into SQLite SQL text, for the part of T-SQL the program uses.
// Tables live in one SQLite database as "<database>.<table>" (database name in lower case); #temp tables in SQLite's
// per-connection temp schema. T-SQL functions become the tsql_* functions registered in Functions.cs.
using System.Globalization;
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

sealed class Translator
{
    readonly Session _s;
    readonly HashSet<string> _ctes = new(StringComparer.OrdinalIgnoreCase);
    public readonly HashSet<string> UsedVariables = new(StringComparer.OrdinalIgnoreCase);
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    int _noname;
    readonly Dictionary<string, string> _derivedTypes = new(StringComparer.OrdinalIgnoreCase);
    readonly HashSet<string> _xmlNodes = new(StringComparer.OrdinalIgnoreCase);

    public static string TableVariable(string name) => "temp." + Q(name.ToLowerInvariant());

    public Translator(Session s) { _s = s; }

    /// <summary>
    /// Error 102 here marks T-SQL that this code does not translate, while SQL Server would run the
    /// same statement rather than report a syntax error.
    /// </summary>
    public static SqlError Unsupported(TSqlFragment f, string what = null)
    {
        string near = f?.ScriptTokenStream != null && f.FirstTokenIndex >= 0 ? f.ScriptTokenStream[f.FirstTokenIndex].Text : f?.GetType().Name;
        return new SqlError(102, $"Incorrect syntax near '{near}' (not handled by the stand-in: {what ?? f?.GetType().Name}).");
    }

    // SQLite compares identifiers without regard to case for ASCII letters only: others (ñ, á) are folded to upper case
    public static string Q(string id) => "\"" + Fold(id).Replace("\"", "\"\"") + "\"";

    public static string Fold(string id)
    {
        foreach (char c in id)
            if (c > 127)
            {
                string f = new string(id.Select(ch => ch > 127 ? char.ToUpperInvariant(ch) : ch).ToArray());
                Written.TryAdd(f, id);
                return f;
            }
        return id;
    }

    // the name as first written, for a folded one that SQLite hands back as a result column's name
    static readonly System.Collections.Concurrent.ConcurrentDictionary<string, string> Written = new();
    public static string Shown(string name) => Written.TryGetValue(name, out var w) ? w : name;
    static string Lit(string s) => "'" + s.Replace("'", "''") + "'";

    // ---------- names ----------
    public string DatabaseOf(SchemaObjectName n) => n.DatabaseIdentifier?.Value ?? _functionDatabase ?? _s.CurrentDatabase;

    // inside an inlined scalar function: its database (for names it leaves unqualified) and its parameters' values
    string _functionDatabase;
    Dictionary<string, (string Sql, string Type)> _parameters;

    public static bool IsTemp(SchemaObjectName n) => n.BaseIdentifier.Value.StartsWith("#");

    // physical table name, quoted
    public string Table(SchemaObjectName n)
    {
        string name = n.BaseIdentifier.Value;
        if (name.StartsWith("#")) return "temp." + Q(name.ToLowerInvariant());
        if (n.DatabaseIdentifier == null && n.SchemaIdentifier == null && _ctes.Contains(name)) return Q(name);
        string db = _s.Engine.ResolveDatabase(DatabaseOf(n));
        return Q(db + "." + name.ToLowerInvariant());
    }

    public static string VarParam(string name) => "@" + name.TrimStart('@').ToLowerInvariant();

    // ---------- statements pieces ----------
    public string Select(QueryExpression q, WithCtesAndXmlNamespaces with, List<string> names, List<string> hints)
    {
        var sb = new StringBuilder();
        if (with != null)
        {
            sb.Append("WITH ");
            if (with.CommonTableExpressions.Count > 0) sb.Append("RECURSIVE ");
            bool first = true;
            foreach (var cte in with.CommonTableExpressions)
            {
                _ctes.Add(cte.ExpressionName.Value);
                if (!first) sb.Append(", ");
                first = false;
                sb.Append(Q(cte.ExpressionName.Value));
                if (cte.Columns.Count > 0) sb.Append(" (" + string.Join(", ", cte.Columns.Select(c => Q(c.Value))) + ")");
                sb.Append(" AS (" + Query(cte.QueryExpression, null, null) + ")");
            }
            sb.Append(' ');
        }
        sb.Append(Query(q, names, hints));
        return sb.ToString();
    }

    public string Query(QueryExpression q, List<string> names, List<string> hints, bool inCompound = false)
    {
        switch (q)
        {
            case QuerySpecification qs:
            {
                string s = QuerySpec(qs, names, hints);
                if (inCompound && (qs.TopRowFilter != null || qs.OrderByClause != null)) s = "SELECT * FROM (" + s + ")";
                return s;
            }
            case QueryParenthesisExpression qp:
            {
                string inner = Query(qp.QueryExpression, names, hints);
                return inCompound ? "SELECT * FROM (" + inner + ")" : inner;
            }
            case BinaryQueryExpression bq:
            {
                string op = bq.BinaryQueryExpressionType switch
                {
                    BinaryQueryExpressionType.Union => bq.All ? "UNION ALL" : "UNION",
                    BinaryQueryExpressionType.Except => "EXCEPT",
                    _ => "INTERSECT"
                };
                string s = Query(bq.FirstQueryExpression, names, hints, true) + " " + op + " " + Query(bq.SecondQueryExpression, null, null, true);
                if (bq.OrderByClause != null) s += " " + OrderBy(bq.OrderByClause);
                return s;
            }
        }
        throw Unsupported(q);
    }

    string QuerySpec(QuerySpecification qs, List<string> names, List<string> hints)
    {
        // FROM first: it names the aliases (xml nodes) that the select list reads
        string from = qs.FromClause != null ? " FROM " + string.Join(", ", qs.FromClause.TableReferences.Select(TableRef)) : "";
        var sb = new StringBuilder("SELECT ");
        if (qs.UniqueRowFilter == UniqueRowFilter.Distinct) sb.Append("DISTINCT ");
        var parts = new List<string>();
        foreach (var el in qs.SelectElements)
        {
            switch (el)
            {
                case SelectStarExpression star:
                    parts.Add(star.Qualifier == null ? "*" : Q(star.Qualifier.Identifiers.Last().Value) + ".*");
                    names?.Add(null); hints?.Add(null);
                    break;
                case SelectScalarExpression sse:
                {
                    string expr = Expr(sse.Expression);
                    string name = sse.ColumnName?.Value ?? (sse.ColumnName?.ValueExpression is StringLiteral sl ? sl.Value : null);
                    if (name == null && sse.Expression is ColumnReferenceExpression cr && cr.MultiPartIdentifier != null)
                        name = cr.MultiPartIdentifier.Identifiers.Last().Value;
                    if (name == null) parts.Add(expr + " AS " + Q("__noname" + (_noname++)));
                    else parts.Add(expr + " AS " + Q(name));
                    names?.Add(name ?? ""); hints?.Add(TypeHint(sse.Expression));
                    break;
                }
                case SelectSetVariable ssv:
                    parts.Add(Expr(ssv.Expression));
                    names?.Add(ssv.Variable.Name); hints?.Add(null);
                    break;
                default: throw Unsupported(el);
            }
        }
        sb.Append(string.Join(", ", parts));
        sb.Append(from);
        if (qs.WhereClause != null) sb.Append(" WHERE " + Bool(qs.WhereClause.SearchCondition));
        if (qs.GroupByClause != null)
        {
            // ROLLUP, CUBE and GROUP BY ALL are refused here, and grouping sets fail at the next
            // step; SQL Server runs all of them.
            if (qs.GroupByClause.GroupByOption != GroupByOption.None || qs.GroupByClause.All) throw Unsupported(qs.GroupByClause, "GROUP BY option");
            sb.Append(" GROUP BY " + string.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(g =>
                g is ExpressionGroupingSpecification eg ? Expr(eg.Expression) : throw Unsupported(g))));
        }
        if (qs.HavingClause != null) sb.Append(" HAVING " + Bool(qs.HavingClause.SearchCondition));
        if (qs.OrderByClause != null) sb.Append(" " + OrderBy(qs.OrderByClause));
        if (qs.TopRowFilter != null)
        {
            // TOP PERCENT and TOP WITH TIES are refused here, though SQL Server supports both.
            if (qs.TopRowFilter.Percent || qs.TopRowFilter.WithTies) throw Unsupported(qs.TopRowFilter, "TOP PERCENT / WITH TIES");
            sb.Append(" LIMIT " + Expr(qs.TopRowFilter.Expression));
        }
        if (qs.OffsetClause != null)
        {
            if (qs.TopRowFilter != null) throw Unsupported(qs.OffsetClause);
            sb.Append(" LIMIT " + Expr(qs.OffsetClause.FetchExpression) + " OFFSET " + Expr(qs.OffsetClause.OffsetExpression));
        }
        // Any FOR clause is refused here, FOR JSON as well as FOR XML, while SQL Server shapes the
        // result from it.
        if (qs.ForClause != null) throw Unsupported(qs.ForClause, "FOR XML");
        return sb.ToString();
    }

    public string OrderBy(OrderByClause ob) =>
        "ORDER BY " + string.Join(", ", ob.OrderByElements.Select(e => Expr(e.Expression) + (e.SortOrder == SortOrder.Descending ? " DESC" : "")));

    public string TableRef(TableReference t)
    {
        switch (t)
        {
            case NamedTableReference isv when isv.SchemaObject.SchemaIdentifier?.Value.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) == true
                                              && isv.SchemaObject.BaseIdentifier.Value.Equals("TABLES", StringComparison.OrdinalIgnoreCase):
            {
                // the tables of the database, from SQLite's catalogue
                string db = _s.Engine.ResolveDatabase(DatabaseOf(isv.SchemaObject));
                // Only SQLite tables are listed, each with schema dbo and type BASE TABLE. SQL
                // Server's INFORMATION_SCHEMA.TABLES also lists views, with type VIEW, and gives
                // each table its real schema.
                return $"(SELECT {Lit(_s.Engine.DisplayName(db))} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, substr(name, {db.Length + 2}) AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE " +
                       $"FROM main.sqlite_master WHERE type = 'table' AND substr(name, 1, {db.Length + 1}) = {Lit(db + ".")}) AS " + Q(isv.Alias?.Value ?? "TABLES");
            }
            case NamedTableReference nt:
            {
                string alias = nt.Alias?.Value ?? nt.SchemaObject.BaseIdentifier.Value;
                string phys = Table(nt.SchemaObject);
                if (!IsTemp(nt.SchemaObject) && !(_ctes.Contains(nt.SchemaObject.BaseIdentifier.Value) && nt.SchemaObject.DatabaseIdentifier == null))
                    _s.CheckTable(phys, nt.SchemaObject);
                return phys + " AS " + Q(alias);
            }
            case QualifiedJoin qj:
            {
                string kind = qj.QualifiedJoinType switch
                {
                    QualifiedJoinType.Inner => "INNER JOIN",
                    QualifiedJoinType.LeftOuter => "LEFT JOIN",
                    QualifiedJoinType.RightOuter => "RIGHT JOIN",
                    _ => "FULL JOIN"
                };
                return TableRef(qj.FirstTableReference) + " " + kind + " " + TableRef(qj.SecondTableReference) + " ON " + Bool(qj.SearchCondition);
            }
            case UnqualifiedJoin uj:
                if (uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossJoin)
                    return TableRef(uj.FirstTableReference) + " CROSS JOIN " + TableRef(uj.SecondTableReference);
                if (uj.SecondTableReference is SchemaObjectFunctionTableReference xf && xf.SchemaObject.BaseIdentifier.Value.Equals("nodes", StringComparison.OrdinalIgnoreCase)
                    && xf.SchemaObject.SchemaIdentifier != null && xf.Parameters.Count == 1 && xf.Alias != null)
                {
                    // xmlColumn.nodes('/M') AS x(a): one row per element, read back with x.a.value('.', type)
                    var ids = xf.SchemaObject.Identifiers.Take(xf.SchemaObject.Identifiers.Count - 1).ToList();
                    string col = ids.Count == 1 ? Q(ids[0].Value) : Q(ids[ids.Count - 2].Value) + "." + Q(ids[ids.Count - 1].Value);
                    _xmlNodes.Add(xf.Alias.Value);
                    string fn = "json_each(tsql_xmlnodes(" + col + ", " + Expr(xf.Parameters[0]) + ")) AS " + Q(xf.Alias.Value);
                    return TableRef(uj.FirstTableReference) + (uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossApply ? " CROSS JOIN " + fn : " LEFT JOIN " + fn + " ON 1");
                }
                if (uj.SecondTableReference is QueryDerivedTable ap && ap.Alias != null && ap.Columns.Count == 0 && ap.QueryExpression is QuerySpecification aq
                    && aq.TopRowFilter is { Percent: false, WithTies: false, Expression: IntegerLiteral { Value: "1" } } && aq.GroupByClause == null && aq.HavingClause == null
                    && aq.UniqueRowFilter != UniqueRowFilter.Distinct && aq.FromClause?.TableReferences.Count == 1 && aq.FromClause.TableReferences[0] is NamedTableReference at)
                {
                    // APPLY (SELECT TOP 1 ... FROM t WHERE <refers to the outer row> ORDER BY ...) a: a join on the rowid of that one row
                    string first = TableRef(uj.FirstTableReference);
                    string talias = Q(at.Alias?.Value ?? at.SchemaObject.BaseIdentifier.Value);
                    string tref = TableRef(at);
                    var cols = new List<string> { talias + ".rowid AS \"__rid\"" };
                    foreach (var el in aq.SelectElements)
                    {
                        if (el is not SelectScalarExpression se) throw Unsupported(el, "APPLY select list");
                        string n = se.ColumnName?.Value ?? (se.Expression as ColumnReferenceExpression)?.MultiPartIdentifier?.Identifiers.Last().Value ?? throw Unsupported(el, "APPLY column without a name");
                        cols.Add(Expr(se.Expression) + " AS " + Q(n));
                    }
                    string pick = "(SELECT " + talias + ".rowid FROM " + tref + (aq.WhereClause != null ? " WHERE " + Bool(aq.WhereClause.SearchCondition) : "")
                                  + (aq.OrderByClause != null ? " " + OrderBy(aq.OrderByClause) : "") + " LIMIT 1)";
                    string join = uj.UnqualifiedJoinType == UnqualifiedJoinType.CrossApply ? " INNER JOIN " : " LEFT JOIN ";
                    return first + join + "(SELECT " + string.Join(", ", cols) + " FROM " + tref + ") AS " + Q(ap.Alias.Value) + " ON " + Q(ap.Alias.Value) + ".\"__rid\" = " + pick;
                }
                // Every other APPLY form is refused, including one with a function or one with a
                // subquery that is not the single-table TOP 1 shape above; SQL Server runs all of
                // them.
                throw Unsupported(uj, "CROSS/OUTER APPLY");
            case QueryDerivedTable qd:
            {
                // the types its columns carry, for the select list that reads them
                var dn = new List<string>(); var dh = new List<string>();
                string s = "(" + Query(qd.QueryExpression, dn, dh) + ") AS " + Q(qd.Alias?.Value ?? "__derived");
                for (int i = 0; i < dn.Count && i < dh.Count; i++)
                    if (!string.IsNullOrEmpty(dn[i]) && dh[i] != null) _derivedTypes[dn[i]] = _derivedTypes[(qd.Alias?.Value ?? "") + "." + dn[i]] = dh[i];
                // A column list on a derived table is refused here, though SQL Server accepts it.
                if (qd.Columns.Count > 0) throw Unsupported(qd, "derived table column list");
                return s;
            }
            case InlineDerivedTable idt:
            {
                // (VALUES (...), (...)) AS x (a, b)
                var rows = idt.RowValues.Select(r => "SELECT " + string.Join(", ", r.ColumnValues.Select((v, i) => Expr(v) + " AS " + Q(idt.Columns[i].Value))));
                return "(" + string.Join(" UNION ALL ", rows) + ") AS " + Q(idt.Alias.Value);
            }
            case JoinParenthesisTableReference jp:
                return "(" + TableRef(jp.Join) + ")";
            case VariableTableReference vt:
                return TableVariable(vt.Variable.Name) + " AS " + Q(vt.Alias?.Value ?? vt.Variable.Name);
            case SchemaObjectFunctionTableReference tf when tf.SchemaObject.SchemaIdentifier?.Value.Equals("dbo", StringComparison.OrdinalIgnoreCase) == true:
                return UserTableFunction(tf);
        }
        throw Unsupported(t);
    }

    // ---------- boolean ----------
    public string Bool(BooleanExpression b)
    {
        switch (b)
        {
            case BooleanBinaryExpression bb:
                return "(" + Bool(bb.FirstExpression) + (bb.BinaryExpressionType == BooleanBinaryExpressionType.And ? " AND " : " OR ") + Bool(bb.SecondExpression) + ")";
            case BooleanParenthesisExpression bp: return "(" + Bool(bp.Expression) + ")";
            case BooleanNotExpression bn: return "NOT (" + Bool(bn.Expression) + ")";
            case BooleanComparisonExpression bc:
            {
                string op = bc.ComparisonType switch
                {
                    BooleanComparisonType.Equals => "=",
                    BooleanComparisonType.NotEqualToBrackets or BooleanComparisonType.NotEqualToExclamation => "<>",
                    BooleanComparisonType.GreaterThan => ">",
                    BooleanComparisonType.LessThan => "<",
                    BooleanComparisonType.GreaterThanOrEqualTo => ">=",
                    BooleanComparisonType.LessThanOrEqualTo => "<=",
                    BooleanComparisonType.NotLessThan => ">=",
                    BooleanComparisonType.NotGreaterThan => "<=",
                    _ => throw Unsupported(bc)
                };
                var (l, r) = Comparable(bc.FirstExpression, bc.SecondExpression);
                return "(" + l + " " + op + " " + r + " COLLATE TSQL)";
            }
            case BooleanIsNullExpression bi: return "(" + Expr(bi.Expression) + (bi.IsNot ? " IS NOT NULL)" : " IS NULL)");
            case InPredicate ip:
            {
                string left = Expr(ip.Expression);
                // against a list of numbers, text is read as a number (T-SQL's type precedence), also where the column's type
                // is not known here: the text '08256' is in (08256, 28189)
                if (ip.Subquery == null && !IsNumberExpr(ip.Expression) && ip.Values.All(v => v is IntegerLiteral or NumericLiteral))
                    left = "tsql_tryconvert('float', " + left + ", 0)";
                string right = ip.Subquery != null ? Query(ip.Subquery.QueryExpression, null, null)
                    : string.Join(", ", ip.Values.Select(v => Comparable(ip.Expression, v).Item2));
                return "(" + left + " COLLATE TSQL" + (ip.NotDefined ? " NOT IN (" : " IN (") + right + "))";
            }
            case LikePredicate lp:
            {
                if (lp.OdbcEscape) throw Unsupported(lp);
                string s = "tsql_like(" + Expr(lp.SecondExpression) + ", " + Expr(lp.FirstExpression) + (lp.EscapeExpression != null ? ", " + Expr(lp.EscapeExpression) : "") + ")";
                return lp.NotDefined ? "(NOT " + s + ")" : s;
            }
            case BooleanTernaryExpression bt:
            {
                var (a, lo) = Comparable(bt.FirstExpression, bt.SecondExpression);
                var (_, hi) = Comparable(bt.FirstExpression, bt.ThirdExpression);
                return "(" + a + (bt.TernaryExpressionType == BooleanTernaryExpressionType.NotBetween ? " NOT" : "") + " BETWEEN " + lo + " COLLATE TSQL AND " + hi + " COLLATE TSQL)";
            }
            case ExistsPredicate ep: return "EXISTS (" + Query(ep.Subquery.QueryExpression, null, null) + ")";
        }
        throw Unsupported(b);
    }

    // a text literal compared with a datetime (a GETDATE()-like expression or a datetime column) is read as a datetime
    (string, string) Comparable(ScalarExpression a, ScalarExpression b)
    {
        string l = Expr(a), r = Expr(b);
        if (b is StringLiteral sb2 && IsDateExpr(a) && Values.TryParseDate(sb2.Value, 0, out var d1)) r = Lit(Values.DateToText(d1));
        else if (a is StringLiteral sa && IsDateExpr(b) && Values.TryParseDate(sa.Value, 0, out var d2)) l = Lit(Values.DateToText(d2));
        else if (IsTextVariable(b) && IsDateExpr(a)) r = "tsql_convert('datetime', " + r + ", 0)";
        else if (IsTextVariable(a) && IsDateExpr(b)) l = "tsql_convert('datetime', " + l + ", 0)";
        // text against a number is converted to the number (T-SQL's type precedence), also where SQLite gives no affinity
        else if (b is StringLiteral sb3 && IsNumberExpr(a) && decimal.TryParse(sb3.Value.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, out var n1)) r = n1.ToString(CultureInfo.InvariantCulture);
        else if (a is StringLiteral sa3 && IsNumberExpr(b) && decimal.TryParse(sa3.Value.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, out var n2)) l = n2.ToString(CultureInfo.InvariantCulture);
        else if (b is IntegerLiteral or NumericLiteral && IsTextExpr(a)) l = "tsql_tryconvert('float', " + l + ", 0)";
        else if (a is IntegerLiteral or NumericLiteral && IsTextExpr(b)) r = "tsql_tryconvert('float', " + r + ", 0)";
        return (l, r);
    }

    bool IsNumberExpr(ScalarExpression e) =>
        TypeHint(e) is string h && Values.SplitType(h).Item1 is "int" or "bigint" or "smallint" or "tinyint" or "decimal" or "numeric" or "float" or "real" or "money";

    bool IsTextExpr(ScalarExpression e) =>
        e is ColumnReferenceExpression && TypeHint(e) is string h && Values.SplitType(h).Item1 is "nvarchar" or "varchar" or "nchar" or "char";

    bool IsTextVariable(ScalarExpression e) =>
        e is VariableReference v && VariableType(v.Name) is string t && (t.Contains("char") || t.Contains("text"));

    string VariableType(string name) =>
        _parameters != null && _parameters.TryGetValue(name.TrimStart('@'), out var p) ? p.Type : _s.VariableType(name);

    bool IsDateExpr(ScalarExpression e)
    {
        if (TypeHint(e) is string h && (h.StartsWith("datetime") || h == "date" || h == "smalldatetime")) return true;
        if (e is ColumnReferenceExpression cr && cr.MultiPartIdentifier != null) return _s.Engine.IsDateColumn(cr.MultiPartIdentifier.Identifiers.Last().Value);
        return false;
    }

    // ---------- scalar ----------
    public string Expr(ScalarExpression e)
    {
        switch (e)
        {
            case null: return "NULL";
            case IntegerLiteral il: return il.Value;
            case NumericLiteral nl: return nl.Value.StartsWith(".") ? "0" + nl.Value : nl.Value;
            case RealLiteral rl: return rl.Value;
            case MoneyLiteral ml: return ml.Value.TrimStart('$');
            case StringLiteral sl: return Lit(sl.Value);
            case NullLiteral: return "NULL";
            case BinaryLiteral bl: return "X'" + bl.Value.Substring(2) + "'";
            case VariableReference vr:
            {
                string n = vr.Name.TrimStart('@').ToLowerInvariant();
                if (_parameters != null && _parameters.TryGetValue(n, out var arg)) return arg.Sql;
                if (!_s.HasVariable(n)) throw new SqlError(137, $"Must declare the scalar variable \"{vr.Name}\".");
                UsedVariables.Add(n);
                return VarParam(n);
            }
            case GlobalVariableExpression gv:
                switch (gv.Name.ToUpperInvariant())
                {
                    case "@@IDENTITY": return _s.LastIdentity?.ToString(Inv) ?? "NULL";
                    case "@@ROWCOUNT": return _s.LastRowCount.ToString(Inv);
                    case "@@DATEFIRST": return _s.DateFirst.ToString(Inv);
                    case "@@TRANCOUNT": return _s.TranCount.ToString(Inv);
                    // @@ERROR is always 0 here, whereas SQL Server gives the error number of the
                    // last statement.
                    case "@@ERROR": return "0";
                    case "@@FETCH_STATUS": return _s.FetchStatus.ToString(Inv);
                    // Every connection gets the same fixed session id here; SQL Server gives each
                    // session its own.
                    case "@@SPID": return "51";
                    case "@@SERVERNAME": return "'SQLSTANDIN'";
                    case "@@VERSION": return "'Microsoft SQL Server (stand-in)'";
                }
                throw Unsupported(gv);
            case ColumnReferenceExpression cr:
            {
                if (cr.ColumnType == ColumnType.Wildcard) return "*";
                if (cr.ColumnType != ColumnType.Regular || cr.MultiPartIdentifier == null) throw Unsupported(cr);
                var ids = cr.MultiPartIdentifier.Identifiers;
                return ids.Count == 1 ? Q(ids[0].Value) : Q(ids[ids.Count - 2].Value) + "." + Q(ids[ids.Count - 1].Value);
            }
            case ParenthesisExpression pe: return "(" + Expr(pe.Expression) + ")";
            case UnaryExpression ue:
                return ue.UnaryExpressionType switch
                {
                    UnaryExpressionType.Negative => "(-" + Expr(ue.Expression) + ")",
                    UnaryExpressionType.Positive => Expr(ue.Expression),
                    _ => "(~" + Expr(ue.Expression) + ")"
                };
            case BinaryExpression be:
            {
                string l = Expr(be.FirstExpression), r = Expr(be.SecondExpression);
                switch (be.BinaryExpressionType)
                {
                    case BinaryExpressionType.Add:
                        if (IsNumericLiteral(be.FirstExpression) && IsNumericLiteral(be.SecondExpression)) return "(" + l + " + " + r + ")";
                        return "tsql_add(" + l + ", " + r + ")";
                    case BinaryExpressionType.Subtract: return "tsql_sub(" + l + ", " + r + ")";
                    case BinaryExpressionType.Multiply: return "(" + l + " * " + r + ")";
                    case BinaryExpressionType.Divide: return "tsql_div(" + l + ", " + r + ")";
                    case BinaryExpressionType.Modulo: return "tsql_mod(" + l + ", " + r + ")";
                    case BinaryExpressionType.BitwiseAnd: return "(" + l + " & " + r + ")";
                    case BinaryExpressionType.BitwiseOr: return "(" + l + " | " + r + ")";
                }
                // Bitwise exclusive or (^) reaches this error, though SQL Server supports it.
                throw Unsupported(be);
            }
            case ScalarSubquery sq: return "(" + Query(sq.QueryExpression, null, null) + ")";
            case SearchedCaseExpression sc:
            {
                var sb = new StringBuilder("(CASE");
                foreach (var w in sc.WhenClauses) sb.Append(" WHEN " + Bool(w.WhenExpression) + " THEN " + Expr(w.ThenExpression));
                if (sc.ElseExpression != null) sb.Append(" ELSE " + Expr(sc.ElseExpression));
                return sb.Append(" END)").ToString();
            }
            case SimpleCaseExpression sc2:
            {
                var sb = new StringBuilder("(CASE " + Expr(sc2.InputExpression) + " COLLATE TSQL");
                foreach (var w in sc2.WhenClauses) sb.Append(" WHEN " + Comparable(sc2.InputExpression, w.WhenExpression).Item2 + " THEN " + Expr(w.ThenExpression));
                if (sc2.ElseExpression != null) sb.Append(" ELSE " + Expr(sc2.ElseExpression));
                return sb.Append(" END)").ToString();
            }
            case IIfCall iif: return "(CASE WHEN " + Bool(iif.Predicate) + " THEN " + Expr(iif.ThenExpression) + " ELSE " + Expr(iif.ElseExpression) + " END)";
            case CoalesceExpression ce: return "coalesce(" + string.Join(", ", ce.Expressions.Select(Expr)) + ")";
            case NullIfExpression ni: return "nullif(" + Expr(ni.FirstExpression) + ", " + Expr(ni.SecondExpression) + ")";
            case CastCall cc: return "tsql_convert(" + Lit(TypeName(cc.DataType)) + ", " + Expr(cc.Parameter) + ", " + DefaultStyle(cc.DataType, cc.Parameter) + ")";
            case TryCastCall tc: return "tsql_tryconvert(" + Lit(TypeName(tc.DataType)) + ", " + Expr(tc.Parameter) + ", 0)";
            case ConvertCall cv: return "tsql_convert(" + Lit(TypeName(cv.DataType)) + ", " + Expr(cv.Parameter) + ", " + (cv.Style == null ? DefaultStyle(cv.DataType, cv.Parameter) : Expr(cv.Style)) + ")";
            case TryConvertCall tcv: return "tsql_tryconvert(" + Lit(TypeName(tcv.DataType)) + ", " + Expr(tcv.Parameter) + ", " + (tcv.Style == null ? "0" : Expr(tcv.Style)) + ")";
            case LeftFunctionCall lf: return "tsql_left(" + string.Join(", ", lf.Parameters.Select(Expr)) + ")";
            case RightFunctionCall rf: return "tsql_right(" + string.Join(", ", rf.Parameters.Select(Expr)) + ")";
            case ParameterlessCall pc:
                // CURRENT_USER, SESSION_USER, SYSTEM_USER and USER all give the fixed 'sa' here,
                // not the name of the logged-in user as in SQL Server.
                return pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp ? "tsql_getdate()" : "'sa'";
            case FunctionCall fc: return Function(fc);
            case ParseCall: throw Unsupported(e);
        }
        throw Unsupported(e);
    }

    // a date (without its time) becomes text as yyyy-mm-dd where no style is given, as SQL Server writes it
    string DefaultStyle(DataTypeReference to, ScalarExpression e) => TypeName(to).Contains("char") && TypeHint(e) == "date" ? "23" : "0";

    static bool IsNumericLiteral(ScalarExpression e) => e is IntegerLiteral or NumericLiteral or RealLiteral or MoneyLiteral
        || (e is ParenthesisExpression p && IsNumericLiteral(p.Expression)) || (e is UnaryExpression u && IsNumericLiteral(u.Expression));

    public static string TypeName(DataTypeReference dt)
    {
        string name = dt.Name.BaseIdentifier.Value.ToLowerInvariant();
        if (dt is ParameterizedDataTypeReference p && p.Parameters.Count > 0)
            name += "(" + string.Join(",", p.Parameters.Select(x => x is MaxLiteral ? "max" : x.Value)) + ")";
        return name;
    }

    static string DatePartName(ScalarExpression e) => e switch
    {
        ColumnReferenceExpression cr when cr.MultiPartIdentifier != null => cr.MultiPartIdentifier.Identifiers.Last().Value.ToLowerInvariant(),
        StringLiteral sl => sl.Value.ToLowerInvariant(),
        _ when e.ScriptTokenStream != null && e.FirstTokenIndex >= 0 && e.FirstTokenIndex == e.LastTokenIndex => e.ScriptTokenStream[e.FirstTokenIndex].Text.ToLowerInvariant(),
        _ => throw Unsupported(e, "date part")
    };

    string Function(FunctionCall fc)
    {
        if (fc.CallTarget != null)
        {
            // geometry values are kept as well-known text: ToString() / STAsText() give it back as it is
            string m = fc.FunctionName.Value.ToLowerInvariant();
            if (fc.CallTarget is MultiPartIdentifierCallTarget xm && m == "value" && fc.Parameters.Count == 2 && xm.MultiPartIdentifier.Identifiers.Count == 2
                && _xmlNodes.Contains(xm.MultiPartIdentifier.Identifiers[0].Value))
                return "tsql_xmlvalue(" + Q(xm.MultiPartIdentifier.Identifiers[0].Value) + ".\"value\", " + Expr(fc.Parameters[0]) + ", " + Expr(fc.Parameters[1]) + ")";
            if (fc.CallTarget is MultiPartIdentifierCallTarget mp && fc.Parameters.Count == 0 && (m == "tostring" || m == "stastext"))
            {
                var ids = mp.MultiPartIdentifier.Identifiers;
                return ids.Count == 1 ? Q(ids[0].Value) : Q(ids[ids.Count - 2].Value) + "." + Q(ids[ids.Count - 1].Value);
            }
            if (fc.CallTarget is UserDefinedTypeCallTarget ut && ut.SchemaObjectName.BaseIdentifier.Value.Equals("geometry", StringComparison.OrdinalIgnoreCase)
                && m == "unionaggregate" && fc.Parameters.Count == 1)
                return "tsql_geomunion(" + Expr(fc.Parameters[0]) + ")";
            if (fc.CallTarget is MultiPartIdentifierCallTarget udf && udf.MultiPartIdentifier.Identifiers.Count >= 1
                && udf.MultiPartIdentifier.Identifiers.Last().Value.Equals("dbo", StringComparison.OrdinalIgnoreCase))
                return UserFunction(fc, udf);
            throw Unsupported(fc, "method call");
        }
        string name = fc.FunctionName.Value.ToLowerInvariant();
        var a = fc.Parameters;
        string Args() => string.Join(", ", a.Select(Expr));
        string over = fc.OverClause != null ? " " + Over(fc.OverClause) : "";
        switch (name)
        {
            case "count":
                if (a.Count == 1 && a[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard }) return "count(*)" + over;
                return "count(" + (fc.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + Args() + ")" + over;
            case "count_big":
                return "count(" + (fc.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + (a[0] is ColumnReferenceExpression { ColumnType: ColumnType.Wildcard } ? "*" : Args()) + ")" + over;
            case "sum": case "min": case "max":
                return name + "(" + (fc.UniqueRowFilter == UniqueRowFilter.Distinct ? "DISTINCT " : "") + Args() + ")" + over;
            case "avg":
                return "tsql_avg(" + Args() + ")" + over;
            case "row_number": case "rank": case "dense_rank": case "ntile": case "lag": case "lead": case "first_value": case "last_value":
                if (fc.OverClause == null) throw Unsupported(fc);
                return name + "(" + Args() + ")" + over;
            case "string_agg": return "group_concat(" + Args() + ")";
            case "isnull": return "ifnull(" + Args() + ")";
            case "getdate": case "sysdatetime": case "current_timestamp": case "getutcdate": return name == "getutcdate" ? "tsql_getutcdate()" : "tsql_getdate()";
            case "dateadd": return "tsql_dateadd(" + Lit(DatePartName(a[0])) + ", " + Expr(a[1]) + ", " + Expr(a[2]) + ")";
            case "datediff": return "tsql_datediff(" + Lit(DatePartName(a[0])) + ", " + Expr(a[1]) + ", " + Expr(a[2]) + ")";
            case "datepart": return "tsql_datepart(" + Lit(DatePartName(a[0])) + ", " + Expr(a[1]) + ", " + _s.DateFirst + ")";
            case "datename": return "tsql_datename(" + Lit(DatePartName(a[0])) + ", " + Expr(a[1]) + ", " + _s.DateFirst + ")";
            case "year": case "month": case "day": return "tsql_datepart('" + name + "', " + Expr(a[0]) + ", " + _s.DateFirst + ")";
            case "eomonth": case "datefromparts": case "isdate": case "isnumeric": case "charindex": case "patindex": case "len": case "datalength":
            case "replace": case "upper": case "lower": case "str": case "space": case "replicate": case "stuff": case "round": case "floor":
            case "ceiling": case "power": case "sqrt": case "sign": case "log": case "log10": case "exp": case "newid": case "concat":
            case "reverse": case "ascii": case "char": case "nchar": case "unicode": case "format": case "pi": case "rand": case "square":
            case "trim": case "ltrim": case "rtrim": case "substring": case "abs": case "left": case "right": case "quotename": case "concat_ws":
            case "cos": case "sin": case "tan": case "acos": case "asin": case "atan": case "atn2": case "radians": case "degrees":
                return "tsql_" + name + "(" + Args() + ")";
            // DB_NAME with a database id is refused here, while SQL Server gives that database's
            // name.
            case "db_name": return a.Count == 0 ? Lit(_s.CurrentDatabase) : throw Unsupported(fc);
            // IDENT_CURRENT's table argument is ignored, and it gives the session's last identity
            // just like SCOPE_IDENTITY and @@IDENTITY. SQL Server gives the named table's last
            // identity from any session.
            case "scope_identity": case "ident_current": return _s.LastIdentity?.ToString(Inv) ?? "NULL";
            case "object_id": return ObjectId(fc);
            // The user and login functions give the fixed 'sa', HOST_NAME gives 'localhost' and
            // APP_NAME gives an empty string, whatever the client sent at login. SQL Server
            // reports the client's own values.
            case "user_name": case "suser_sname": case "suser_name": case "system_user": return "'sa'";
            case "host_name": return "'localhost'";
            case "app_name": return "''";
            case "choose": return "tsql_choose(" + Args() + ")";
        }
        throw new SqlError(195, $"'{fc.FunctionName.Value}' is not a recognized built-in function name.");
    }

    // a scalar function that a schema script defines (db.dbo.f or dbo.f), with as many arguments as it has parameters
    Engine.ScalarFunction Defined(FunctionCall fc, MultiPartIdentifierCallTarget target)
    {
        var ids = target.MultiPartIdentifier.Identifiers;
        if (!ids.Last().Value.Equals("dbo", StringComparison.OrdinalIgnoreCase)) return null;
        string db = _s.Engine.ResolveDatabaseOrNull(ids.Count >= 2 ? ids[ids.Count - 2].Value : _functionDatabase ?? _s.CurrentDatabase);
        var f = db == null ? null : _s.Engine.Function(db, fc.FunctionName.Value);
        return f != null && f.Parameters.Count == fc.Parameters.Count ? f : null;
    }

    // a database's own scalar function (db.dbo.f(...)): one a schema script defines is inlined, its returned expression
    // read over one row of its arguments (given in the caller's scope, converted to the parameters' types); the others
    // the program calls are registered as udf_*
    string UserFunction(FunctionCall fc, MultiPartIdentifierCallTarget target)
    {
        if (Defined(fc, target) is Engine.ScalarFunction f)
        {
            string args = "\"__args" + (_noname++) + "\"";
            var values = fc.Parameters.Select((p, i) => "tsql_convert(" + Lit(f.Parameters[i].Type) + ", " + Expr(p) + ", 0) AS " + Q("p" + i)).ToList();
            var (db, pars) = (_functionDatabase, _parameters);
            _functionDatabase = f.Database;
            _parameters = f.Parameters.Select((p, i) => (p.Name, (args + "." + Q("p" + i), p.Type))).ToDictionary(x => x.Item1, x => x.Item2, StringComparer.OrdinalIgnoreCase);
            try
            {
                return "(SELECT tsql_convert(" + Lit(f.ReturnType) + ", " + Expr(f.Body) + ", 0) FROM (SELECT " + string.Join(", ", values) + ") AS " + args + ")";
            }
            finally { (_functionDatabase, _parameters) = (db, pars); }
        }
        string name = fc.FunctionName.Value.ToLowerInvariant();
        if (name == "padleft" && fc.Parameters.Count == 3) return "udf_padleft(" + string.Join(", ", fc.Parameters.Select(Expr)) + ")";
        throw new SqlError(4121, $"Cannot find either column \"{string.Join(".", target.MultiPartIdentifier.Identifiers.Select(i => i.Value))}\" or the user-defined function or aggregate \"{string.Join(".", target.MultiPartIdentifier.Identifiers.Select(i => i.Value))}.{fc.FunctionName.Value}\", or the name is ambiguous.");
    }

    // a database's own table-valued function (db.dbo.f(...)) in FROM: the ones the program reads
    string UserTableFunction(SchemaObjectFunctionTableReference tf)
    {
        string name = tf.SchemaObject.BaseIdentifier.Value.ToLowerInvariant();
        string alias = Q(tf.Alias?.Value ?? tf.SchemaObject.BaseIdentifier.Value);
        // getcolor(row): one row, the colour (#RRGGBB) of the row number
        if (name == "getcolor" && tf.Parameters.Count == 1) return "(SELECT udf_getcolor(" + Expr(tf.Parameters[0]) + ") AS \"hex\") AS " + alias;
        string full = string.Join(".", tf.SchemaObject.Identifiers.Select(i => i.Value));
        throw new SqlError(208, $"Invalid object name '{full}'.");
    }

    string ObjectId(FunctionCall fc)
    {
        if (fc.Parameters.Count < 1 || fc.Parameters[0] is not StringLiteral sl) throw Unsupported(fc, "OBJECT_ID argument");
        // The result is SQLite's rootpage number, not a SQL Server object id. Any second argument
        // naming an object type is ignored, and the schema part of a name is never checked.
        var parts = sl.Value.Split('.').Select(p => p.Trim().Trim('[', ']')).ToArray();
        string baseName = parts.Last();
        if (baseName.StartsWith("#"))
            return $"(SELECT rootpage FROM temp.sqlite_master WHERE type = 'table' AND name = {Lit(baseName.ToLowerInvariant())})";
        string db = parts.Length >= 3 && parts[0].Length > 0 ? parts[0] : _s.CurrentDatabase;
        string phys = _s.Engine.ResolveDatabaseOrNull(db) is string d ? d + "." + baseName.ToLowerInvariant() : null;
        if (phys == null) return "NULL";
        return $"(SELECT rootpage FROM main.sqlite_master WHERE type IN ('table','view') AND name = {Lit(phys)})";
    }

    string Over(OverClause o)
    {
        var parts = new List<string>();
        if (o.Partitions.Count > 0) parts.Add("PARTITION BY " + string.Join(", ", o.Partitions.Select(Expr)));
        if (o.OrderByClause != null) parts.Add(OrderBy(o.OrderByClause));
        // Window frames (ROWS or RANGE) are refused here, though SQL Server supports them.
        if (o.WindowFrameClause != null) throw Unsupported(o.WindowFrameClause, "window frame");
        return "OVER (" + string.Join(" ", parts) + ")";
    }

    // T-SQL type of an expression, where the tree tells it (for result columns that are not plain table columns)
    public string TypeHint(ScalarExpression e)
    {
        switch (e)
        {
            case CastCall cc: return TypeName(cc.DataType);
            case ConvertCall cv: return TypeName(cv.DataType);
            case TryCastCall tc: return TypeName(tc.DataType);
            case TryConvertCall tcv: return TypeName(tcv.DataType);
            case ParenthesisExpression p: return TypeHint(p.Expression);
            case StringLiteral: return "varchar(8000)";
            case NumericLiteral nl: return "decimal(38," + (nl.Value.Contains('.') ? nl.Value.Length - nl.Value.IndexOf('.') - 1 : 0) + ")";
            case ColumnReferenceExpression cr when cr.MultiPartIdentifier != null:
            {
                var ids = cr.MultiPartIdentifier.Identifiers;
                string key = ids.Count == 1 ? ids[0].Value : ids[ids.Count - 2].Value + "." + ids[ids.Count - 1].Value;
                return _derivedTypes.TryGetValue(key, out var dt) ? dt : _s.Engine.ColumnType(ids.Last().Value);
            }
            case IntegerLiteral: return "int";
            case VariableReference vr: return VariableType(vr.Name);
            case ParameterlessCall pc when pc.ParameterlessCallType == ParameterlessCallType.CurrentTimestamp: return "datetime";
            case SearchedCaseExpression sc: return sc.WhenClauses.Select(w => TypeHint(w.ThenExpression)).FirstOrDefault(h => h != null && h != "varchar(8000)") ?? TypeHint(sc.ElseExpression);
            case FunctionCall fc when fc.CallTarget is MultiPartIdentifierCallTarget t && Defined(fc, t) is Engine.ScalarFunction f: return f.ReturnType;
            case FunctionCall fc:
                switch (fc.FunctionName.Value.ToLowerInvariant())
                {
                    case "count": case "len": case "charindex": case "datediff": case "datepart": case "year": case "month": case "day":
                    case "row_number": case "rank": case "dense_rank": case "ntile": case "patindex": case "datalength": case "isnumeric": case "isdate":
                        return "int";
                    case "count_big": return "bigint";
                    // SYSDATETIME is typed datetime here, while SQL Server gives it datetime2(7).
                    case "getdate": case "sysdatetime": case "getutcdate": case "dateadd": case "eomonth": case "datefromparts": return "datetime";
                    case "isnull": case "max": case "min": case "coalesce":
                        return fc.Parameters.Count > 0 ? TypeHint(fc.Parameters[0]) : null;
                    case "sum": case "avg":
                    {
                        // SUM of a bit is an error in SQL Server; of tinyint/smallint/int an int; of decimal a decimal(38,s)
                        string h = fc.Parameters.Count > 0 ? TypeHint(fc.Parameters[0]) : null;
                        if (h == null) return null;
                        var (b, _, sc) = Values.SplitType(h);
                        // SUM and AVG of a real are typed real here, where SQL Server returns
                        // float.
                        return b is "int" or "smallint" or "tinyint" ? "int" : b is "decimal" or "numeric" ? $"decimal(38,{sc})" : b is "bigint" or "float" or "real" or "money" ? b : null;
                    }
                    case "datename": case "left": case "right": case "substring": case "replace": case "upper": case "lower": case "ltrim": case "rtrim":
                    case "str": case "concat": case "replicate": case "space": case "stuff": case "format": case "trim":
                        return "nvarchar(4000)";
                }
                return null;
            case CoalesceExpression ce: return ce.Expressions.Select(TypeHint).FirstOrDefault(h => h != null);
        }
        return null;
    }
}
