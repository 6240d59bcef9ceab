// Stand-in for the Stimulsoft report engine, viewer and designer: drawing value types and the
// namespaces the report classes import. Values are stored; nothing here draws.
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Globalization;

namespace Stimulsoft.Base.Drawing
{
    /// <summary>A rectangle in report units (centimetres for these reports).</summary>
    public struct RectangleD
    {
        public double X, Y, Width, Height;
        public RectangleD(double x, double y, double width, double height) { X = x; Y = y; Width = width; Height = height; }
        public double Bottom => Y + Height;
        public override string ToString() => string.Format(CultureInfo.InvariantCulture, "{0};{1};{2};{3}", X, Y, Width, Height);
        public static RectangleD Parse(string s)
        {
            var p = (s ?? "0;0;0;0").Split(';');
            Func<int, double> d = i => i < p.Length ? double.Parse(p[i], CultureInfo.InvariantCulture) : 0;
            return new RectangleD(d(0), d(1), d(2), d(3));
        }
    }

    [Flags]
    public enum StiBorderSides { None = 0, Top = 1, Left = 2, Right = 4, Bottom = 8, All = 15 }
    public enum StiPenStyle { Solid, Dash, DashDot, DashDotDot, Dot, Double, None }
    public enum StiTextHorAlignment { Left, Center, Right, Width }
    public enum StiVertAlignment { Top, Center, Bottom }

    public abstract class StiBrush { }

    public class StiSolidBrush : StiBrush
    {
        public Color Color;
        public StiSolidBrush(Color color) { Color = color; }
    }

    public class StiBorder
    {
        public StiBorderSides Side;
        public Color Color;
        public double Size;
        public StiPenStyle Style;
        public bool DropShadow, Topmost;
        public int ShadowSize;
        public StiBrush ShadowBrush;
        public StiBorder() : this(StiBorderSides.None, Color.Black, 1, StiPenStyle.Solid, false, 4, new StiSolidBrush(Color.Black), false) { }
        public StiBorder(StiBorderSides side, Color color, double size, StiPenStyle style, bool dropShadow, int shadowSize, StiBrush shadowBrush, bool topmost)
        {
            Side = side; Color = color; Size = size; Style = style; DropShadow = dropShadow; ShadowSize = shadowSize; ShadowBrush = shadowBrush; Topmost = topmost;
        }
        public object Clone() => MemberwiseClone();
    }

    public class StiTextOptions
    {
        public bool RightToLeft, LineLimit, WordWrap;
        public float Angle;
        public HotkeyPrefix HotkeyPrefix;
        public StringTrimming Trimming;
        public StiTextOptions(bool rightToLeft, bool lineLimit, bool wordWrap, float angle, HotkeyPrefix hotkeyPrefix, StringTrimming trimming)
        {
            RightToLeft = rightToLeft; LineLimit = lineLimit; WordWrap = wordWrap; Angle = angle; HotkeyPrefix = hotkeyPrefix; Trimming = trimming;
        }
    }
}

// Namespaces the report classes import without using any type from them. Each holds one
// internal marker so that it exists in the compiled assembly.
namespace Stimulsoft.Base { internal static class NamespaceMarker { } }
namespace Stimulsoft.Base.Localization { internal static class NamespaceMarker { } }
namespace Stimulsoft.Controls { internal static class NamespaceMarker { } }
namespace Stimulsoft.Controls.Win { internal static class NamespaceMarker { } }
namespace Stimulsoft.Controls.Win.DataVisualization.Charting { internal static class NamespaceMarker { } }
namespace Stimulsoft.Controls.Win.DotNetBar { internal static class NamespaceMarker { } }
namespace Stimulsoft.Data { internal static class NamespaceMarker { } }
namespace Stimulsoft.System.ComponentModel { internal static class NamespaceMarker { } }
namespace Stimulsoft.System.Windows.Forms { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.BarCodes { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Chart { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.CrossTab { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Dialogs { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Export { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Func { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Gauge { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Gui { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Import { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Mail { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Maps { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Styles { internal static class NamespaceMarker { } }
namespace Stimulsoft.Report.Web { internal static class NamespaceMarker { } }
