// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.Utils and DevExpress.LookAndFeel: appearance objects, alignment enums, format info.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
    public enum VertAlignment { Default = 0, Top = 1, Center = 2, Bottom = 3 }
    public enum WordWrap { Default = 0, Wrap = 1, NoWrap = 2 }
    public enum Trimming { Default = 0, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum HKeyPrefix { Default = 0, None, Show, Hide }
    public enum FormatType { None = 0, Numeric = 1, DateTime = 2, Custom = 3 }
    public enum ToolTipLocation { Default = 0, BottomLeft, BottomCenter, BottomRight, TopLeft, TopCenter, TopRight, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom }

    /// <summary>Which of an appearance's values are in force.</summary>
    public class AppearanceOptions
    {
        internal AppearanceObject Owner;
        bool backColor, foreColor, font, textOptions, image, borderColor;
        public bool UseBackColor { get { return backColor; } set { backColor = value; Owner?.Changed(); } }
        public bool UseForeColor { get { return foreColor; } set { foreColor = value; Owner?.Changed(); } }
        public bool UseFont { get { return font; } set { font = value; Owner?.Changed(); } }
        public bool UseTextOptions { get { return textOptions; } set { textOptions = value; Owner?.Changed(); } }
        public bool UseImage { get { return image; } set { image = value; } }
        public bool UseBorderColor { get { return borderColor; } set { borderColor = value; } }
    }

    public class TextOptions
    {
        internal AppearanceObject Owner;
        HorzAlignment h; VertAlignment v; WordWrap w;
        public HorzAlignment HAlignment { get { return h; } set { h = value; Owner?.Changed(); } }
        public VertAlignment VAlignment { get { return v; } set { v = value; Owner?.Changed(); } }
        public WordWrap WordWrap { get { return w; } set { w = value; Owner?.Changed(); } }
        public Trimming Trimming { get; set; }
        public HKeyPrefix HotkeyPrefix { get; set; }

        /// <summary>A StringFormat that draws text with these options.</summary>
        public StringFormat GetStringFormat()
        {
            var sf = new StringFormat();
            sf.Alignment = h == HorzAlignment.Center ? StringAlignment.Center : h == HorzAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
            sf.LineAlignment = v == VertAlignment.Top ? StringAlignment.Near : v == VertAlignment.Bottom ? StringAlignment.Far : StringAlignment.Center;
            if (w != WordWrap.Wrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
            if (Trimming == Trimming.EllipsisCharacter) sf.Trimming = StringTrimming.EllipsisCharacter;
            return sf;
        }
        public StringFormat GetStringFormat(TextOptions defaultOptions) { return GetStringFormat(); }

        public ContentAlignment ToContentAlignment()
        {
            int col = h == HorzAlignment.Center ? 1 : h == HorzAlignment.Far ? 2 : 0;
            int row = v == VertAlignment.Top ? 0 : v == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
    }

    /// <summary>Colours, font and text options of a control or a part of it. Setting a value turns on
    /// its Use... option, as the designers expect; the owner (if any) is told so it can repaint.</summary>
    public partial class AppearanceObject : IDisposable
    {
        Color backColor = Color.Empty, backColor2 = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
        Font font;
        Image image;
        internal event EventHandler ChangedInternal;

        public AppearanceObject()
        {
            Options = new AppearanceOptions { Owner = this };
            TextOptions = new TextOptions { Owner = this };
        }
        public AppearanceObject(string name) : this() { Name = name; }

        public string Name { get; set; }
        public AppearanceOptions Options { get; private set; }
        public TextOptions TextOptions { get; private set; }
        public Color BackColor { get { return backColor; } set { backColor = value; Options.UseBackColor = !value.IsEmpty; } }
        public Color BackColor2 { get { return backColor2; } set { backColor2 = value; Changed(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; Options.UseForeColor = !value.IsEmpty; } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; Options.UseBorderColor = !value.IsEmpty; } }
        /// <summary>The font; the default control font when none was set (so New Font(.Font, style) works).</summary>
        public Font Font { get { return font ?? Control.DefaultFont; } set { font = value; Options.UseFont = value != null; } }
        public Image Image { get { return image; } set { image = value; Options.UseImage = value != null; } }
        public LinearGradientMode GradientMode { get; set; }

        internal void Changed()
        {
            ChangedInternal?.Invoke(this, EventArgs.Empty);
        }

        public void Assign(AppearanceObject source)
        {
            if (source == null) return;
            backColor = source.backColor; backColor2 = source.backColor2; foreColor = source.foreColor;
            borderColor = source.borderColor; font = source.font; image = source.image; GradientMode = source.GradientMode;
            Options.UseBackColor = source.Options.UseBackColor; Options.UseForeColor = source.Options.UseForeColor;
            Options.UseFont = source.Options.UseFont; Options.UseTextOptions = source.Options.UseTextOptions;
            TextOptions.HAlignment = source.TextOptions.HAlignment; TextOptions.VAlignment = source.TextOptions.VAlignment;
            TextOptions.WordWrap = source.TextOptions.WordWrap;
            Changed();
        }

        public void Reset()
        {
            backColor = backColor2 = foreColor = borderColor = Color.Empty; font = null; image = null;
            Options.UseBackColor = Options.UseForeColor = Options.UseFont = Options.UseTextOptions = false;
            Changed();
        }

        public Font GetFont() { return font ?? Control.DefaultFont; }
        public Color GetForeColor() { return foreColor.IsEmpty ? SystemColors.ControlText : foreColor; }
        public Color GetBackColor() { return backColor.IsEmpty ? SystemColors.Window : backColor; }

        public void DrawString(Graphics g, string text, Rectangle bounds)
        {
            using (var b = new SolidBrush(GetForeColor())) using (var sf = TextOptions.GetStringFormat())
                g.DrawString(text ?? "", GetFont(), b, bounds, sf);
        }
        public void DrawString(Utils.Drawing.GraphicsCache cache, string text, Rectangle bounds) { DrawString(cache.Graphics, text, bounds); }
        public void DrawBackground(Graphics g, Rectangle bounds)
        {
            if (backColor.IsEmpty) return;
            if (!backColor2.IsEmpty && bounds.Width > 0 && bounds.Height > 0)
                using (var b = new LinearGradientBrush(bounds, backColor, backColor2, GradientMode)) g.FillRectangle(b, bounds);
            else using (var b = new SolidBrush(backColor)) g.FillRectangle(b, bounds);
        }
        public void DrawBackground(Utils.Drawing.GraphicsCache cache, Rectangle bounds) { DrawBackground(cache.Graphics, bounds); }

        /// <summary>Puts the values in force on a WinForms control.</summary>
        public void ApplyTo(Control c)
        {
            if (c == null) return;
            if (Options.UseBackColor && !backColor.IsEmpty)
            {
                try { c.BackColor = backColor; } catch (ArgumentException) { /* transparent not supported by this control */ }
            }
            if (Options.UseForeColor && !foreColor.IsEmpty) c.ForeColor = foreColor;
            if (Options.UseFont && font != null) c.Font = font;
        }

        public void Dispose() { }
    }

    /// <summary>How a value is turned into text: FormatType plus a .NET format string.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }
        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (!string.IsNullOrEmpty(FormatString) && value is IFormattable f)
            {
                try
                {
                    if (FormatString.Contains("{")) return string.Format(FormatString, value);
                    return f.ToString(FormatString, null);
                }
                catch (FormatException) { }
            }
            return value.ToString();
        }
    }

    /// <summary>Shows tool tips for the controls that name it.</summary>
    public class ToolTipController : Component
    {
        readonly ToolTip tip = new ToolTip();
        public ToolTipController() { }
        public ToolTipController(IContainer container) : this() { container?.Add(this); }
        public int InitialDelay { get { return tip.InitialDelay; } set { tip.InitialDelay = value; } }
        public int AutoPopDelay { get { return tip.AutoPopDelay; } set { tip.AutoPopDelay = value; } }
        public int ReshowDelay { get { return tip.ReshowDelay; } set { tip.ReshowDelay = value; } }
        public bool Active { get { return tip.Active; } set { tip.Active = value; } }
        public bool Rounded { get; set; }
        public bool ShowBeak { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public void SetToolTip(Control control, string text) { tip.SetToolTip(control, text); }
        public string GetToolTip(Control control) { return tip.GetToolTip(control); }
        public void ShowHint(string text, Point location) { }
        public void HideHint() { }
        public static ToolTipController DefaultController { get; } = new ToolTipController();
        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }

    /// <summary>Scaling helpers.</summary>
    public class PointFloat
    {
        public PointFloat(float x, float y) { X = x; Y = y; }
        public float X { get; set; }
        public float Y { get; set; }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>A Graphics with a few cached brushes, as the custom-draw events hand it out.</summary>
    public class GraphicsCache : IDisposable
    {
        public GraphicsCache(Graphics g) { Graphics = g; }
        public GraphicsCache(PaintEventArgs e) { Graphics = e.Graphics; }
        public Graphics Graphics { get; private set; }
        public Brush GetSolidBrush(Color color) { return new SolidBrush(color); }
        public Pen GetPen(Color color) { return new Pen(color); }
        public void FillRectangle(Brush brush, Rectangle r) { Graphics.FillRectangle(brush, r); }
        public void FillRectangle(Color color, Rectangle r) { using (var b = new SolidBrush(color)) Graphics.FillRectangle(b, r); }
        public void DrawRectangle(Pen pen, Rectangle r) { Graphics.DrawRectangle(pen, r); }
        public void DrawString(string s, Font font, Brush brush, Rectangle r, StringFormat sf) { Graphics.DrawString(s, font, brush, r, sf); }
        public void Dispose() { }
    }
    public enum ObjectState { Normal = 0, Hot = 1, Pressed = 2, Disabled = 4, Selected = 8 }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat = 0, UltraFlat = 1, Style3D = 2, Office2003 = 3, Skin = 4 }

    /// <summary>Look and feel settings of a control; stored, not drawn.</summary>
    public class UserLookAndFeel
    {
        public UserLookAndFeel() { }
        public UserLookAndFeel(object owner) { }
        public LookAndFeelStyle Style { get; set; } = LookAndFeelStyle.Skin;
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public bool UseWindowsXPTheme { get; set; }
        public string SkinName { get; set; } = "";
        public LookAndFeelStyle ActiveStyle { get { return Style; } }
        public string ActiveSkinName { get { return SkinName; } }
        public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel) { Style = style; UseWindowsXPTheme = useWindowsXPTheme; UseDefaultLookAndFeel = useDefaultLookAndFeel; }
        public void SetUltraFlatStyle() { Style = LookAndFeelStyle.UltraFlat; }
        public void SetFlatStyle() { Style = LookAndFeelStyle.Flat; }
        public void SetSkinStyle(string skinName) { Style = LookAndFeelStyle.Skin; SkinName = skinName; }
        public void SetDefaultStyle() { UseDefaultLookAndFeel = true; }
        public void Assign(UserLookAndFeel source) { if (source == null) return; Style = source.Style; UseDefaultLookAndFeel = source.UseDefaultLookAndFeel; UseWindowsXPTheme = source.UseWindowsXPTheme; SkinName = source.SkinName; }
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
    }
}
