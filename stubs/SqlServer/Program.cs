// Stand-in for Microsoft SQL Server: `dotnet SqlServer.dll <port> <schema folder>` listens on 127.0.0.1 and serves
// the databases whose schema scripts (db/<database>.sql, the file name is the database name) it loads at start,
// fresh each start. TDS (Tds.cs) as Mono's System.Data.SqlClient speaks it; each batch is parsed by ScriptDom and
// run on SQLite (Session.cs, Translator.cs, Functions.cs). What the program's SQL does not use is answered with
// an error (102 and the like), never with made-up rows. SQLSTANDIN_DEBUG=1 logs each SELECT's SQLite text.
using System.Net;
using System.Net.Sockets;
using SqlServerStandIn;

int port = args.Length > 0 ? int.Parse(args[0]) : 14330;
string schema = args.Length > 1 ? args[1] : "db";
Engine engine;
try { engine = new Engine(schema); }
catch (Exception ex) { Console.Error.WriteLine("schema load failed: " + ex.Message); return 1; }
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, schema from {Path.GetFullPath(schema)}");
while (true)
{
    var client = listener.AcceptTcpClient();
    client.NoDelay = true;
    var t = new Thread(() => new TdsConnection(client, engine).Run()) { IsBackground = true };
    t.Start();
}
