// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraReports.UI.XRControl.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.Drawing;
using DevExpress.Utils;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraReports.UI
{
    /// <summary>A control of a report band: position and size in units of Dpi per inch, appearance
    /// (inherited from the parent where not set), text, data bindings and the BeforePrint event.</summary>
    public class XRControl : Component
    {
        private DXFont font;
        private Color foreColor = Color.Empty, backColor = Color.Empty, borderColor = Color.Empty;
        private BorderSide? borders;
        private float? borderWidth;
        private TextAlignment? textAlignment;
        private PaddingInfo? padding;
        private float dpi = 100f;
        private XRControlCollection controls;

        public string Name { get; set; }
        public virtual string Text { get; set; } = "";
        public bool Visible { get; set; } = true;
        public object Tag { get; set; }

        /// <summary>Units per inch of this control's coordinates.</summary>
        public float Dpi
        {
            get { return dpi; }
            set { dpi = value > 0 ? value : 100f; }
        }

        public PointFloat LocationFloat { get; set; }

        public PointF LocationF
        {
            get { return new PointF(LocationFloat.X, LocationFloat.Y); }
            set { LocationFloat = new PointFloat(value.X, value.Y); }
        }

        public SizeF SizeF { get; set; }

        public float LeftF
        {
            get { return LocationFloat.X; }
            set { LocationFloat = new PointFloat(value, LocationFloat.Y); }
        }

        public float TopF
        {
            get { return LocationFloat.Y; }
            set { LocationFloat = new PointFloat(LocationFloat.X, value); }
        }

        public float WidthF
        {
            get { return SizeF.Width; }
            set { SizeF = new SizeF(value, SizeF.Height); }
        }

        public virtual float HeightF
        {
            get { return SizeF.Height; }
            set { SizeF = new SizeF(SizeF.Width, value); }
        }

        public XRControl Parent { get; internal set; }

        public XRControlCollection Controls => controls ?? (controls = new XRControlCollection(this));

        public DXFont Font
        {
            get { return font ?? Parent?.Font ?? new DXFont("Arial", 9.75f); }
            set { font = value; }
        }

        public Color ForeColor
        {
            get { return !foreColor.IsEmpty ? foreColor : Parent?.ForeColor ?? Color.Black; }
            set { foreColor = value; }
        }

        public Color BackColor
        {
            get { return !backColor.IsEmpty ? backColor : Parent?.BackColor ?? Color.Transparent; }
            set { backColor = value; }
        }

        public Color BorderColor
        {
            get { return !borderColor.IsEmpty ? borderColor : Parent?.BorderColor ?? Color.Black; }
            set { borderColor = value; }
        }

        public BorderSide Borders
        {
            get { return borders ?? Parent?.Borders ?? BorderSide.None; }
            set { borders = value; }
        }

        public float BorderWidth
        {
            get { return borderWidth ?? Parent?.BorderWidth ?? 1f; }
            set { borderWidth = value; }
        }

        public BorderDashStyle BorderDashStyle { get; set; }

        public TextAlignment TextAlignment
        {
            get { return textAlignment ?? Parent?.TextAlignment ?? TextAlignment.TopLeft; }
            set { textAlignment = value; }
        }

        public PaddingInfo Padding
        {
            get { return padding ?? new PaddingInfo(0, 0, 0, 0, Dpi); }
            set { padding = value; }
        }

        /// <summary>
        /// This stub only stores these flags, and none of its appearance getters reads them;
        /// DevExpress uses them to decide whether a control's own setting or its style's setting
        /// applies.
        /// </summary>
        public StylePriority StylePriority { get; } = new StylePriority();
        public XRBindingCollection DataBindings { get; } = new XRBindingCollection();
        public ExpressionBindingCollection ExpressionBindings { get; } = new ExpressionBindingCollection();
        public FormattingRuleCollection FormattingRules { get; } = new FormattingRuleCollection();

        /// <summary>The report this control is on (through its parents).</summary>
        internal XtraReport RootReport
        {
            get
            {
                XRControl c = this;
                while (c != null && !(c is XtraReport)) c = c.Parent;
                return (XtraReport)c;
            }
        }

        public event CancelEventHandler BeforePrint;

        /// <summary>Raises BeforePrint; true when a handler cancelled printing this control.</summary>
        internal bool RaiseBeforePrint()
        {
            var e = new CancelEventArgs();
            BeforePrint?.Invoke(this, e);
            return e.Cancel;
        }

        /// <summary>Bounds in hundredths of an inch relative to the parent.</summary>
        internal RectangleF BoundsHundredths
        {
            get
            {
                float k = 100f / Dpi;
                return new RectangleF(LocationFloat.X * k, LocationFloat.Y * k, SizeF.Width * k, SizeF.Height * k);
            }
        }
    }
}
