// Stand-in for DevExpress WinForms (DevExpress.Utils, DevExpress.Data): the appearance holders,
// enums and helpers that the Talratra code calls. Looks-only settings are kept and not drawn.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum ToolTipAnchor { Default, Object, Cursor }

    /// <summary>Format string and kind used to turn a value into its display text.</summary>
    public class FormatInfo
    {
        public string FormatString { get; set; } = "";
        public FormatType FormatType { get; set; }

        internal string Format(object value)
        {
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString) || value == null)
                return Convert.ToString(value);
            if (FormatString.Contains("{0"))
                return string.Format(FormatString, value);
            return value is IFormattable formattable ? formattable.ToString(FormatString, null) : Convert.ToString(value);
        }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseBackColor { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
    }

    public class AppearanceObject
    {
        public Font Font { get; set; }
        public Color BackColor { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
    }

    public class SerializableAppearanceObject : AppearanceObject
    {
    }

    /// <summary>A keyboard shortcut of an editor button.</summary>
    public class KeyShortcut
    {
        /// <summary>
        /// The key is kept only in this private field and nothing reads it back, unlike DevExpress,
        /// where KeyShortcut exposes it through a Key property.
        /// </summary>
        private readonly Keys key;

        public KeyShortcut(Keys key)
        {
            this.key = key;
        }
    }

    /// <summary>Shows the tooltips of the controls that point to it, through a Windows Forms ToolTip.</summary>
    public class ToolTipController : Component
    {
        internal readonly ToolTip ToolTip;

        public ToolTipController(IContainer container)
        {
            ToolTip = new ToolTip(container);
            container?.Add(this);
        }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>Drawing surface handed to custom-draw events.</summary>
    public class GraphicsCache
    {
        private readonly Graphics graphics;

        internal GraphicsCache(Graphics graphics)
        {
            this.graphics = graphics;
        }

        public void FillRectangle(Color color, Rectangle rect)
        {
            using (var brush = new SolidBrush(color))
                graphics.FillRectangle(brush, rect);
        }
    }
}

namespace DevExpress.Utils.Extensions
{
    public static class EnumerableExtensions
    {
        public static void ForEach<T>(this IEnumerable<T> source, Action<T> action)
        {
            foreach (var item in source)
                action(item);
        }
    }
}

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }

    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

    public class SelectionChangedEventArgs : EventArgs
    {
    }
}
