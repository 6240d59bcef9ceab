// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports): no layout
// engine; it lists the report's name, its parameter values, its table logons and the rows of its
// data as text (an image as its size), with a Cerrar button that closes the window holding it.
using System.Data;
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
            Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill,
            Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)
        };
        private object source;

        public CrystalReportViewer()
        {
            var bar = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
            var close = new ToolStripButton("Cerrar");
            close.Click += (s, e) => FindForm()?.Close();
            bar.Items.Add(close);
            Controls.Add(box);
            Controls.Add(bar);
        }

        /// <summary>A ReportDocument, an ICachedReport (its CreateReport is shown) or a report file path.</summary>
        public object ReportSource
        {
            get { return source; }
            set
            {
                source = value;
                var cached = value as ICachedReport;
                object doc = cached != null ? cached.CreateReport() : value;
                (doc as ReportDocument)?.Refresh();
                Text = Describe(doc);
                box.Text = Text;
            }
        }

        private static string Describe(object value)
        {
            if (value == null) return "";
            var doc = value as ReportDocument;
            // A report file path is not opened here, only printed after "Informe: ", whereas the
            // Crystal Reports viewer loads and shows the report stored at that path.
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
            var data = doc.Data as DataTable ?? (doc.Data is DataSet ds && ds.Tables.Count > 0 ? ds.Tables[0] : null);
            if (data != null)
            {
                sb.Append("\r\nDatos (").Append(data.Rows.Count).Append(" filas):\r\n");
                foreach (DataColumn c in data.Columns) sb.Append(c.ColumnName.PadRight(20));
                sb.Append("\r\n");
                foreach (DataRow r in data.Rows)
                {
                    foreach (DataColumn c in data.Columns) sb.Append((r[c] is byte[] b ? "(imagen, " + b.Length + " bytes)" : r[c].ToString().Trim()).PadRight(20));
                    sb.Append("\r\n");
                }
            }
            return sb.ToString();
        }
    }
}
