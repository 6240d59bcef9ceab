// Stand-in for CrystalDecisions.Shared (Crystal Reports): the parameter and logon value classes
// that Inventario fills, and the two types it names only as types.
using System.Collections.ObjectModel;

namespace CrystalDecisions.Shared
{
    /// <summary>Named only as the type of ICachedReport.GetCustomizedCacheKey's argument.</summary>
    public class RequestContext { }

    /// <summary>Named only in &lt;ToolboxBitmap(GetType(ExportOptions), "report.bmp")&gt;.</summary>
    public class ExportOptions { }

    public class ParameterDiscreteValue
    {
        public object Value { get; set; }
    }

    public class ParameterValues : Collection<ParameterDiscreteValue> { }

    public class ConnectionInfo
    {
        public string ServerName { get; set; }
        public string DatabaseName { get; set; }
        public string UserID { get; set; }
        public string Password { get; set; }

        internal ConnectionInfo Copy()
        {
            return (ConnectionInfo)MemberwiseClone();
        }
    }

    public class TableLogOnInfo
    {
        public ConnectionInfo ConnectionInfo { get; set; } = new ConnectionInfo();
    }
}
