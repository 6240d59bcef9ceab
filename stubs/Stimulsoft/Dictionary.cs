// Stand-in for the Stimulsoft report engine, viewer and designer: the report dictionary
// (databases, SQL data sources with columns and parameters, variables, relations, registered
// data) and the totals and functions the report classes call.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace Stimulsoft.Report.Dictionary
{
    /// <summary>
    /// Keeps the report dictionary as plain lists searched by name and fills each data source's
    /// rows when the renderer calls Connect. A source first looks for a registered DataTable with
    /// its name. Otherwise an SQL source runs its command on a dictionary database through a
    /// SqlDataAdapter, with its parameters bound. Report expressions then read the rows through a
    /// current Position, and parent rows through relations whose key columns are compared after
    /// trimming and case folding.
    /// </summary>
    public class StiDictionary
    {
        public StiDatabaseCollection Databases { get; } = new StiDatabaseCollection();
        public StiDataSourcesCollection DataSources { get; } = new StiDataSourcesCollection();
        public StiVariablesCollection Variables { get; } = new StiVariablesCollection();
        public StiDataRelationsCollection Relations { get; } = new StiDataRelationsCollection();
        /// <summary>Data given through RegData; a source whose name matches a table here reads it instead of its database.</summary>
        public StiDataStore DataStore { get; } = new StiDataStore();
    }

    public class StiDataStore : List<DataTable>
    {
        public DataTable this[string name] => Find(t => string.Equals(t.TableName, name, StringComparison.OrdinalIgnoreCase));
    }

    public class StiDatabase
    {
        public string Name { get; set; }
        public string Alias { get; set; }
    }

    public class StiSqlDatabase : StiDatabase
    {
        public string ConnectionString { get; set; }
        public bool PromptUserNameAndPassword { get; set; }
        public StiSqlDatabase() { }
        public StiSqlDatabase(string name, string alias, string connectionString, bool promptUserNameAndPassword)
        {
            Name = name; Alias = alias; ConnectionString = connectionString; PromptUserNameAndPassword = promptUserNameAndPassword;
        }
    }

    public class StiDatabaseCollection : List<StiDatabase>
    {
        public StiDatabase this[string name] => Find(d => d.Name == name);
    }

    public class StiDataColumn
    {
        public string NameInSource { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public Type Type { get; set; }
        public StiDataColumn(string nameInSource, string name, string alias, Type type) { NameInSource = nameInSource; Name = name; Alias = alias; Type = type; }
    }

    public class StiDataColumnsCollection : List<StiDataColumn> { }

    public class StiDataParameter
    {
        public string Name { get; set; }
        /// <summary>A System.Data.SqlDbType value.</summary>
        public int Type { get; set; }
        public int Size { get; set; }
        public object ParameterValue { get; set; }
        public StiDataParameter(string name, int type, int size) { Name = name; Type = type; Size = size; }
    }

    public class StiDataParametersCollection : List<StiDataParameter>
    {
        public StiDataParameter this[string name] =>
            Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) ?? throw new KeyNotFoundException("Parameter " + name);
    }

    public enum StiVariableInitBy { Value, Expression }

    public class StiVariable
    {
        public string Category { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public string Description { get; set; }
        public Type Type { get; set; } = typeof(string);
        /// <summary>The value as text, as the designer keeps it.</summary>
        public string Value { get; set; }
        public bool ReadOnly { get; set; }
        public StiVariableInitBy InitBy { get; set; }
        public bool RequestFromUser { get; set; }
        public StiVariable() { }
        public StiVariable(string category, string name, string alias, string description, Type type, string value, bool readOnly, StiVariableInitBy initBy, bool requestFromUser)
        {
            Category = category; Name = name; Alias = alias; Description = description; Type = type; Value = value; ReadOnly = readOnly; InitBy = initBy; RequestFromUser = requestFromUser;
        }
    }

    public class StiVariablesCollection : List<StiVariable>
    {
        public StiVariable[] Items => ToArray();
        public StiVariable this[string name] => Find(v => v.Name == name);
    }

    public class StiDataRelation
    {
        public string NameInSource { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public StiDataSource ParentSource { get; set; }
        public StiDataSource ChildSource { get; set; }
        public string[] ParentColumns { get; set; }
        public string[] ChildColumns { get; set; }
        public StiDataRelation(string nameInSource, string name, string alias, StiDataSource parentSource, StiDataSource childSource, string[] parentColumns, string[] childColumns)
        {
            NameInSource = nameInSource; Name = name; Alias = alias; ParentSource = parentSource; ChildSource = childSource; ParentColumns = parentColumns; ChildColumns = childColumns;
        }
        internal bool Matches(DataRow parent, DataRow child)
        {
            for (int i = 0; i < Math.Min(ParentColumns.Length, ChildColumns.Length); i++)
                if (!Equals(Norm(StiDataSource.Get(parent, ParentColumns[i])), Norm(StiDataSource.Get(child, ChildColumns[i])))) return false;
            return true;
        }
        static object Norm(object v) => v is string s ? s.TrimEnd().ToUpperInvariant() : v is IConvertible && !(v is DateTime) && !(v is DBNull) ? (object)Convert.ToDecimal(v) : v;
    }

    public class StiDataRelationsCollection : List<StiDataRelation>
    {
        public StiDataRelation this[string name] => Find(r => r.NameInSource == name || r.Name == name);
    }

    /// <summary>One row of a source, reached as the parent of another row through a relation.</summary>
    public class StiDataRow
    {
        internal readonly StiDataSource Source;
        internal readonly DataRow Row;
        internal StiDataRow(StiDataSource source, DataRow row) { Source = source; Row = row; }
        public StiDataRow(StiDataRow dataRow) { Source = dataRow?.Source; Row = dataRow?.Row; }
        public object this[string column] => Row == null ? null : StiDataSource.Get(Row, column);
        public StiDataRow GetParentData(string relation) => Source?.ParentOf(Row, relation) ?? new StiDataRow(null, null);
    }

    /// <summary>A named table of rows with a current position the report's bands move.</summary>
    public class StiDataSource
    {
        public string NameInSource { get; set; }
        public string Name { get; set; }
        public string Alias { get; set; }
        public StiDataColumnsCollection Columns { get; } = new StiDataColumnsCollection();
        public event EventHandler Connecting;
        protected internal void OnConnecting() => Connecting?.Invoke(this, EventArgs.Empty);

        internal StiReport Report;
        internal DataTable Table;
        internal List<DataRow> Rows = new List<DataRow>();
        internal int Position;
        internal DataRow Current => Position >= 0 && Position < Rows.Count ? Rows[Position] : null;

        public object this[string column] => Current == null ? null : Get(Current, column);
        public int Count => Rows.Count;
        public StiDataRow GetParentData(string relation) => ParentOf(Current, relation) ?? new StiDataRow(null, null);

        internal StiDataRow ParentOf(DataRow child, string relationName)
        {
            var rel = Report?.Dictionary.Relations[relationName];
            if (rel == null || child == null || rel.ParentSource == null) return null;
            var parent = rel.ParentSource.Rows.FirstOrDefault(p => rel.Matches(p, child));
            return new StiDataRow(rel.ParentSource, parent);
        }

        internal static object Get(DataRow row, string column)
        {
            var t = row.Table;
            int i = t.Columns.IndexOf(column);
            if (i < 0) i = t.Columns.IndexOf(column.Replace("__", ". ").Replace("_", " "));
            if (i < 0) return null;
            var v = row[i];
            return v is DBNull ? null : v;
        }

        internal void SetTable(DataTable table)
        {
            Table = table;
            Rows = table == null ? new List<DataRow>() : table.Rows.Cast<DataRow>().ToList();
            Position = 0;
        }

        /// <summary>Raises Connecting, then reads the rows: from registered data when a table has this name, else from the database.</summary>
        internal virtual void Connect(StiReport report)
        {
            Report = report;
            OnConnecting();
            SetTable(report.Dictionary.DataStore[Name] ?? report.Dictionary.DataStore[Alias]);
        }
    }

    public enum StiSqlSourceType { Table, StoredProcedure }

    public class StiSqlSource : StiDataSource
    {
        public string SqlCommand { get; set; }
        public int CommandTimeout { get; set; } = 30;
        public bool ConnectOnStart { get; set; } = true;
        public bool ReconnectOnEachRow { get; set; }
        public StiSqlSourceType Type { get; set; }
        public StiDataParametersCollection Parameters { get; } = new StiDataParametersCollection();

        public StiSqlSource() { }
        public StiSqlSource(string nameInSource, string name, string alias, string sqlCommand, bool connectOnStart, bool reconnectOnEachRow, int commandTimeout)
        {
            NameInSource = nameInSource; Name = name; Alias = alias; SqlCommand = sqlCommand;
            ConnectOnStart = connectOnStart; ReconnectOnEachRow = reconnectOnEachRow; CommandTimeout = commandTimeout;
        }

        /// <summary>
        /// ConnectOnStart and ReconnectOnEachRow are not looked at here, and the renderer connects
        /// every source once when rendering starts. Stimulsoft leaves a source with ConnectOnStart
        /// off unconnected until code connects it, and it reads a ReconnectOnEachRow source again
        /// for each master row.
        /// </summary>
        internal override void Connect(StiReport report)
        {
            Report = report;
            OnConnecting();
            var registered = report.Dictionary.DataStore[Name];
            if (registered != null) { SetTable(registered); return; }
            var db = report.Dictionary.Databases.OfType<StiSqlDatabase>().FirstOrDefault(d => d.Name == NameInSource)
                     ?? report.Dictionary.Databases.OfType<StiSqlDatabase>().FirstOrDefault()
                     ?? throw new InvalidOperationException("No database for data source " + Name);
            // PromptUserNameAndPassword is never read, so the stored connection string is used as
            // it is. The Stimulsoft viewer would ask for credentials first when that flag is set.
            using (var cn = new SqlConnection(db.ConnectionString))
            using (var cmd = new SqlCommand(SqlCommand ?? "", cn))
            {
                cmd.CommandTimeout = CommandTimeout;
                var text = (SqlCommand ?? "").Trim();
                // A stored-procedure source whose text is a bare name runs as a procedure; text that
                // already holds "execute name @a,@b" runs as written with the parameters bound.
                if (Type == StiSqlSourceType.StoredProcedure && text.IndexOfAny(new[] { ' ', '\t', '\r', '\n' }) < 0)
                    cmd.CommandType = CommandType.StoredProcedure;
                foreach (var p in Parameters)
                {
                    var sp = new SqlParameter(p.Name, (SqlDbType)p.Type);
                    if (p.Size > 0) sp.Size = p.Size;
                    sp.Value = p.ParameterValue ?? DBNull.Value;
                    cmd.Parameters.Add(sp);
                }
                var table = new DataTable(Name);
                new SqlDataAdapter(cmd).Fill(table);
                SetTable(table);
            }
        }
    }

    public class StiDataSourcesCollection : List<StiDataSource>
    {
        public StiDataSource this[string name] => Find(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase));
    }

    /// <summary>Totals kept by hand: Init at the start of the range, CalcItem per row, GetValue at the end.</summary>
    public class StiAggregateFunctionService
    {
        protected readonly List<object> Items = new List<object>();
        public virtual void Init() => Items.Clear();
        public virtual void CalcItem(object value) => Items.Add(value);
        public virtual object GetValue() => Items.Count;
        protected IEnumerable<decimal> Numbers => Items.Where(v => v != null && !(v is DBNull)).Select(v => Convert.ToDecimal(v));
    }
    public class StiSumDecimalFunctionService : StiAggregateFunctionService { public override object GetValue() => Numbers.Sum(); }
    public class StiCountFunctionService : StiAggregateFunctionService { public override object GetValue() => (long)Items.Count; }
    public class StiLastFunctionService : StiAggregateFunctionService { public override object GetValue() => Items.Count == 0 ? null : Items[Items.Count - 1]; }

    public static class StiFunctionsDate
    {
        public static DateTime DateSerial(long year, long month, long day) => new DateTime((int)year, (int)month, (int)day);
        public static long Year(DateTime date) => date.Year;
        public static long Month(DateTime date) => date.Month;
    }

    public static class StiFunctionsProgrammingShortcut
    {
        /// <summary>Pairs of (condition, value); returns the value of the first true condition, or null.</summary>
        public static object Switch(params object[] pairs)
        {
            for (int i = 0; i + 1 < pairs.Length; i += 2) if (pairs[i] is bool b && b) return pairs[i + 1];
            return null;
        }
    }
}
