// Stand-in for the DevExpress WinForms suite (not served by any registry): AppearanceObject.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace DevExpress.Utils
{
    /// <summary>Colours, font and text options of a control part. Setting a value turns its Use... option on
    /// (as the suite does); owners listen to Changed and apply the values to their real controls.</summary>
    public class AppearanceObject : ICloneable, IDisposable
    {
        Color backColor = Color.Empty, backColor2 = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty;
        Font font; Image image; LinearGradientMode gradientMode; ContentAlignment imageAlign = ContentAlignment.MiddleCenter;
        int fontSizeDelta; FontStyle fontStyleDelta;
        readonly TextOptions textOptions = new TextOptions();
        readonly AppearanceOptions options = new AppearanceOptions();

        public event EventHandler Changed;

        public AppearanceObject()
        {
            textOptions.Changed = OnChanged;
            options.Changed = OnChanged;
        }

        public AppearanceObject(AppearanceObject source) : this() { Assign(source); }

        protected void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }

        public Color BackColor { get => backColor; set { backColor = value; options.UseBackColor = !value.IsEmpty; } }
        public Color BackColor2 { get => backColor2; set { backColor2 = value; OnChanged(); } }
        public Color ForeColor { get => foreColor; set { foreColor = value; options.UseForeColor = !value.IsEmpty; } }
        public Color BorderColor { get => borderColor; set { borderColor = value; options.UseBorderColor = !value.IsEmpty; } }
        public Font Font { get => font ?? System.Windows.Forms.Control.DefaultFont; set { font = value; options.UseFont = value != null; } }
        public FontStyle FontStyleDelta { get => fontStyleDelta; set { fontStyleDelta = value; OnChanged(); } }
        public LinearGradientMode GradientMode { get => gradientMode; set { gradientMode = value; OnChanged(); } }
        public Image Image { get => image; set { image = value; options.UseImage = value != null; } }
        public ContentAlignment ImageAlign { get => imageAlign; set { imageAlign = value; options.UseImageAlign = true; } }
        public TextOptions TextOptions => textOptions;
        public AppearanceOptions Options => options;

        /// <summary>The font set here, or null when none was set.</summary>
        internal Font FontOrNull => options.UseFont ? font : null;

        /// <summary>The font to draw with: the set font, or the given one, with the size/style deltas applied.</summary>
        public Font GetFont(Font fallback)
        {
            var f = options.UseFont && font != null ? font : fallback ?? System.Windows.Forms.Control.DefaultFont;
            if (fontSizeDelta != 0 || fontStyleDelta != 0)
                f = new Font(f.FontFamily, Math.Max(1f, f.Size + fontSizeDelta), f.Style | fontStyleDelta, f.Unit);
            return f;
        }
        public Font GetFont() { return GetFont(null); }

        public virtual void Assign(AppearanceObject source)
        {
            if (source == null) return;
            backColor = source.backColor; backColor2 = source.backColor2; foreColor = source.foreColor;
            borderColor = source.borderColor; font = source.font; image = source.image; gradientMode = source.gradientMode; imageAlign = source.imageAlign;
            fontSizeDelta = source.fontSizeDelta; fontStyleDelta = source.fontStyleDelta;
            textOptions.Assign(source.textOptions);
            options.Assign(source.options);
            OnChanged();
        }

        public virtual void Reset()
        {
            backColor = backColor2 = foreColor = borderColor = Color.Empty; font = null; image = null; imageAlign = ContentAlignment.MiddleCenter;
            fontSizeDelta = 0; fontStyleDelta = 0;
            textOptions.Reset();
            options.Assign(new AppearanceOptions());
            OnChanged();
        }

        public virtual object Clone()
        {
            var copy = (AppearanceObject)Activator.CreateInstance(GetType());
            copy.Assign(this);
            return copy;
        }

        /// <summary>Applies the set values to a real control.</summary>
        internal void ApplyTo(System.Windows.Forms.Control c)
        {
            if (c == null) return;
            if (options.UseFont && font != null) c.Font = GetFont(font);
            if (options.UseForeColor && !foreColor.IsEmpty) c.ForeColor = foreColor;
            if (options.UseBackColor && !backColor.IsEmpty) c.BackColor = backColor;
        }

        public void Dispose() { }
    }
}
