// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports): no layout
// engine; it lists the report's name, its parameter values and its table logons as text.
using System.IO;
using System.Text;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Windows.Forms
{
    public class CrystalReportViewer : Control
    {
        private readonly TextBox box = new TextBox
        {
            Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill
        };
        private object source;

        public CrystalReportViewer()
        {
            Controls.Add(box);
        }

        /// <summary>A ReportDocument, an ICachedReport (its CreateReport is shown) or a report file path.</summary>
        public object ReportSource
        {
            get { return source; }
            set
            {
                source = value;
                var cached = value as ICachedReport;
                Text = Describe(cached != null ? cached.CreateReport() : value);
                box.Text = Text;
            }
        }

        private static string Describe(object value)
        {
            if (value == null) return "";
            var doc = value as ReportDocument;
            if (doc == null) return "Informe: " + value;
            var rc = doc as ReportClass;
            string name = rc != null && !string.IsNullOrEmpty(rc.ResourceName) ? rc.ResourceName
                : doc.FileName != null ? Path.GetFileName(doc.FileName.Replace('\\', '/')) : doc.GetType().Name;
            var sb = new StringBuilder("Informe: " + name + "\r\n\r\nParámetros:\r\n");
            foreach (ParameterFieldDefinition p in doc.DataDefinition.ParameterFields)
            {
                var vals = new StringBuilder();
                foreach (ParameterDiscreteValue v in p.CurrentValues)
                    vals.Append(vals.Length > 0 ? ", " : "").Append(v.Value);
                sb.Append("  ").Append(p.Name).Append(" = ").Append(vals).Append("\r\n");
            }
            sb.Append("\r\nConexión:\r\n");
            foreach (Table t in doc.Database.Tables)
            {
                ConnectionInfo c = t.LogOnInfo.ConnectionInfo;
                sb.Append("  ").Append(t.Name).Append(": servidor ").Append(c.ServerName)
                  .Append(", base de datos ").Append(c.DatabaseName).Append("\r\n");
            }
            return sb.ToString();
        }
    }
}
