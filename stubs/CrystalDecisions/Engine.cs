// Stand-in for CrystalDecisions.CrystalReports.Engine and CrystalDecisions.ReportSource (Crystal
// Reports): a report document that keeps its file or resource name, parameter values, table
// logons and data source in memory. It reads no .rpt layout and renders nothing;
// CrystalReportViewer shows what it holds as text.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        /// <summary>The .rpt path given to Load.</summary>
        public string FileName { get; private set; }
        public Database Database { get; } = new Database();
        public DataDefinition DataDefinition { get; } = new DataDefinition();

        /// <summary>Remembers the report file; a path that does not exist fails as it would in the runtime.</summary>
        public void Load(string filename)
        {
            if (!File.Exists(filename))
                throw new FileNotFoundException("Invalid report file path.", filename);
            FileName = filename;
        }

        /// <summary>The rows the report prints (a DataTable or DataSet), shown by the viewer.</summary>
        internal object Data { get; private set; }

        public void SetDataSource(object dataSet) { Data = dataSet; }

        /// <summary>Reads the report's data again; a typed report whose .rpt holds the query overrides it.</summary>
        public virtual void Refresh() { }
    }

    /// <summary>Base of the typed reports (one class per .rpt), which name their report in ResourceName.</summary>
    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; }
    }

    public class Database
    {
        public Tables Tables { get; } = new Tables();
    }

    public class Tables : IEnumerable
    {
        private readonly List<Table> items = new List<Table>();

        /// <summary>Declares a table of the report (the .rpt is not read, so a typed report lists its own tables).</summary>
        public Table Add(string name)
        {
            var t = new Table(name);
            items.Add(t);
            return t;
        }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class Table
    {
        private TableLogOnInfo applied = new TableLogOnInfo();

        internal Table(string name) { Name = name; }

        public string Name { get; }

        /// <summary>A copy of the logon in use; changes take effect through ApplyLogOnInfo.</summary>
        public TableLogOnInfo LogOnInfo
        {
            get { return new TableLogOnInfo { ConnectionInfo = applied.ConnectionInfo.Copy() }; }
        }

        public void ApplyLogOnInfo(TableLogOnInfo logonInfo)
        {
            applied = new TableLogOnInfo { ConnectionInfo = (logonInfo.ConnectionInfo ?? new ConnectionInfo()).Copy() };
        }
    }

    public class DataDefinition
    {
        public ParameterFieldDefinitions ParameterFields { get; } = new ParameterFieldDefinitions();
    }

    /// <summary>The .rpt is not read, so a parameter exists from the first time it is asked for by name.</summary>
    public class ParameterFieldDefinitions : IEnumerable
    {
        private readonly List<ParameterFieldDefinition> items = new List<ParameterFieldDefinition>();

        public ParameterFieldDefinition this[string fieldName]
        {
            get
            {
                foreach (var p in items)
                    if (string.Equals(p.Name, fieldName, StringComparison.OrdinalIgnoreCase)) return p;
                var n = new ParameterFieldDefinition(fieldName);
                items.Add(n);
                return n;
            }
        }

        public ParameterFieldDefinition this[int index] { get { return items[index]; } }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class ParameterFieldDefinition
    {
        private readonly List<ParameterDiscreteValue> current = new List<ParameterDiscreteValue>();

        internal ParameterFieldDefinition(string name) { Name = name; }

        public string Name { get; }

        /// <summary>A copy of the values in use; changes take effect through ApplyCurrentValues.</summary>
        public ParameterValues CurrentValues
        {
            get
            {
                var v = new ParameterValues();
                foreach (var d in current) v.Add(d);
                return v;
            }
        }

        public void ApplyCurrentValues(ParameterValues currentValues)
        {
            current.Clear();
            current.AddRange(currentValues);
        }
    }
}

namespace CrystalDecisions.ReportSource
{
    public interface ICachedReport
    {
        ReportDocument CreateReport();
        string GetCustomizedCacheKey(RequestContext request);
        bool IsCacheable { get; set; }
        bool ShareDBLogonInfo { get; set; }
        TimeSpan CacheTimeOut { get; set; }
    }

    public static class CachedReportConstants
    {
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromMinutes(10);
    }
}
