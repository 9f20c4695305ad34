// Stand-in for DevExpress.Utils (appearance, formats, layout options, graphics cache, menus), DevExpress.LookAndFeel and DevExpress.XtraPrinting.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { Default, True, False }
    /// <summary>
    /// Only Default and Near, while the DevExpress enumeration also has Center and Far.
    /// </summary>
    public enum HorzAlignment { Default, Near }
    /// <summary>
    /// The DevExpress enumeration also has NoWrap.
    /// </summary>
    public enum WordWrap { Default, Wrap }
    /// <summary>
    /// Lacks Numeric and DateTime, which the DevExpress FormatType also has.
    /// </summary>
    public enum FormatType { None, Custom }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
    }

    public class AppearanceObject
    {
        private Font _font;
        public Color BackColor { get; set; }
        public Font Font { get { return _font ?? Control.DefaultFont; } set { _font = value; } }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
    }

    /// <summary>How a value is turned into display text: a format string, or a custom IFormatProvider.</summary>
    public class FormatInfo
    {
        private FormatType _type;
        private string _string = "";
        private IFormatProvider _format;
        internal event EventHandler Changed;

        public FormatType FormatType { get { return _type; } set { _type = value; OnChanged(); } }
        public string FormatString { get { return _string; } set { _string = value ?? ""; OnChanged(); } }
        public IFormatProvider Format { get { return _format; } set { _format = value; OnChanged(); } }

        private void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        internal string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (_type == FormatType.Custom && _format != null)
            {
                var custom = _format.GetFormat(typeof(ICustomFormatter)) as ICustomFormatter;
                if (custom != null) return custom.Format(_string, value, _format);
                return string.Format(_format, "{0:" + _string + "}", value);
            }
            var formattable = value as IFormattable;
            if (formattable != null && _string.Length > 0) return formattable.ToString(_string, CultureInfo.CurrentCulture);
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }
    }

    /// <summary>Which parts of a layout are saved and restored; the stand-ins always take the whole layout.</summary>
    public class OptionsLayoutBase
    {
        public static OptionsLayoutBase FullLayout { get; } = new OptionsLayoutBase();
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>The Graphics of a paint call with text helpers.</summary>
    public class GraphicsCache
    {
        public GraphicsCache(Graphics graphics) { Graphics = graphics; }
        public Graphics Graphics { get; }

        public SizeF CalcTextSize(string text, Font font, StringFormat format, int maxWidth)
        {
            return Graphics.MeasureString(text, font, maxWidth, format);
        }

        public void DrawString(string text, Font font, Brush brush, Rectangle bounds, StringFormat format)
        {
            Graphics.DrawString(text, font, brush, bounds, format);
        }
    }
}

namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
        public DXMenuItem(string caption, EventHandler click) { Caption = caption; Click = click; }
        public string Caption { get; set; }
        internal EventHandler Click { get; }
    }

    public class DXMenuItemCollection : Collection<DXMenuItem> { }

    public class DXSubMenuItem : DXMenuItem
    {
        public DXSubMenuItem() : base("", null) { }
        public DXMenuItemCollection Items { get; } = new DXMenuItemCollection();
    }

    /// <summary>A control's own popup menu, offered to the program before it is shown.</summary>
    public class DXPopupMenu : DXSubMenuItem
    {
        internal ContextMenuStrip ToContextMenuStrip()
        {
            var strip = new ContextMenuStrip();
            foreach (var item in Items) strip.Items.Add(item.Caption, null, item.Click);
            return strip;
        }
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>Skins are not drawn by the stand-ins; the settings are kept.</summary>
    public class UserLookAndFeel
    {
        public string SkinName { get; set; }
        public bool UseDefaultLookAndFeel { get; set; } = true;
    }
}

namespace DevExpress.XtraPrinting
{
    public enum TextExportMode { Value, Text }
}
