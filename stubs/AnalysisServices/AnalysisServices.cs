// Stand-in for Analysis Management Objects (Microsoft.AnalysisServices: Server, Database, ProcessType),
// which can't be had here. No cube engine runs: a database "processed" through it is recorded in
// Server.ProcessedDatabases (server, catalog, type, time), which is what PELRAVEL_Base's
// AnalysisServicesHelper.procesarDatabase asks of it.
using System;
using System.Collections.Generic;

namespace Microsoft.AnalysisServices
{
    public enum ProcessType { ProcessDefault, ProcessFull, ProcessData, ProcessUpdate, ProcessClear }

    public class ProcessRecord
    {
        public string Server { get; internal set; }
        public string Database { get; internal set; }
        public ProcessType Type { get; internal set; }
        public DateTime When { get; internal set; }
    }

    public class Server
    {
        static readonly List<ProcessRecord> processed = new List<ProcessRecord>();

        /// <summary>Every processing asked for, in order.</summary>
        public static IList<ProcessRecord> ProcessedDatabases { get { lock (processed) return processed.ToArray(); } }

        public string Name { get; private set; }
        public bool Connected { get; private set; }
        public DatabaseCollection Databases { get; }

        public Server() { Databases = new DatabaseCollection(this); }

        public void Connect(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString)) throw new ArgumentException("No server named", nameof(connectionString));
            Name = connectionString;
            Connected = true;
        }

        public void Disconnect() { Connected = false; }

        internal void Record(Database db, ProcessType type)
        {
            if (!Connected) throw new InvalidOperationException("Not connected to an Analysis Services server");
            lock (processed) processed.Add(new ProcessRecord { Server = Name, Database = db.Name, Type = type, When = DateTime.Now });
        }
    }

    public class DatabaseCollection
    {
        readonly Server server;
        internal DatabaseCollection(Server server) { this.server = server; }

        /// <summary>The catalog of that name (the stand-in holds whichever catalog is asked for).</summary>
        public Database FindByName(string name) => string.IsNullOrEmpty(name) ? null : new Database(server, name);
    }

    public class Database
    {
        readonly Server server;
        internal Database(Server server, string name) { this.server = server; Name = name; }
        public string Name { get; }
        public void Process(ProcessType type) => server.Record(this, type);
    }
}
