// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipController.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Shows tooltips for controls through a real WinForms ToolTip. A control asks it via GetActiveObjectInfo
    /// while the mouse moves over it; a fixed text per control is set with SetToolTip. The markup of an HTML text
    /// (&lt;color=...&gt;, &lt;br/&gt; ...) is left out of the text shown.</summary>
    public class ToolTipController : Component
    {
        static ToolTipController defaultController;
        public static ToolTipController DefaultController => defaultController ?? (defaultController = new ToolTipController());

        readonly ToolTip tip = new ToolTip();
        readonly Dictionary<Control, string> titles = new Dictionary<Control, string>();
        readonly Dictionary<Control, SuperToolTip> superTips = new Dictionary<Control, SuperToolTip>();
        readonly Dictionary<Control, string> texts = new Dictionary<Control, string>();
        readonly HashSet<Control> hooked = new HashSet<Control>();
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly AppearanceObject appearanceTitle = new AppearanceObject();
        object lastObject;

        public event ToolTipControllerGetActiveObjectInfoEventHandler GetActiveObjectInfo;
        public event ToolTipControllerBeforeShowEventHandler BeforeShow;

        public ToolTipController() { tip.ShowAlways = true; }
        public ToolTipController(IContainer container) : this() { container?.Add(this); }

        public int AutoPopDelay { get => tip.AutoPopDelay; set => tip.AutoPopDelay = value; }
        public int InitialDelay { get => tip.InitialDelay; set => tip.InitialDelay = value; }
        public int ReshowDelay { get => tip.ReshowDelay; set => tip.ReshowDelay = value; }
        public bool Active { get => tip.Active; set => tip.Active = value; }
        /// <summary>
        /// These settings are stored, but nothing in this stub reads them, because the WinForms
        /// ToolTip draws its own plain window; DevExpress uses them to paint the tip.
        /// </summary>
        public bool AllowHtmlText { get; set; }
        public bool CloseOnClick { get; set; }
        public bool KeepWhileHovered { get; set; }
        public bool Rounded { get; set; }
        public bool ShowBeak { get; set; }
        public ToolTipStyle ToolTipStyle { get; set; }
        public ToolTipType ToolTipType { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public ToolTipIconSize IconSize { get; set; }
        public ToolTipIconType IconType { get; set; }
        public object ImageList { get; set; }
        public int ImageIndex { get; set; } = -1;
        public AppearanceObject Appearance => appearance;

        /// <summary>Shows <paramref name="toolTip"/> whenever the mouse rests on the control.</summary>
        public void SetToolTip(Control control, string toolTip)
        {
            if (control == null) return;
            texts[control] = toolTip;
            tip.SetToolTip(control, Compose(control));
        }

        public void SetTitle(Control control, string title)
        {
            if (control == null) return;
            titles[control] = title;
            tip.SetToolTip(control, Compose(control));
        }

        public string GetTitle(Control control) => control != null && titles.TryGetValue(control, out var t) ? t : null;

        public void SetSuperTip(Control control, SuperToolTip superTip)
        {
            if (control == null) return;
            superTips[control] = superTip;
            tip.SetToolTip(control, Compose(control));
        }

        /// <summary>
        /// Both methods are empty in this stub, so the icon type and HTML choice set for one
        /// control change nothing; DevExpress keeps them and applies them to that control's tip.
        /// </summary>
        public void SetToolTipIconType(Control control, ToolTipIconType type) { }
        public void SetAllowHtmlText(Control control, DefaultBoolean allow) { }

        string Compose(Control c)
        {
            string text = texts.TryGetValue(c, out var t) ? t : null;
            string title = titles.TryGetValue(c, out var ti) ? ti : null;
            if (superTips.TryGetValue(c, out var st) && st != null && !st.IsEmpty) text = st.ToString();
            if (!string.IsNullOrEmpty(title)) text = string.IsNullOrEmpty(text) ? title : title + Environment.NewLine + text;
            return HtmlText.ToPlain(text);
        }

        /// <summary>Starts asking GetActiveObjectInfo for the control as the mouse moves over it (controls call this when given this controller).</summary>
        internal void Attach(Control control)
        {
            if (control == null || !hooked.Add(control)) return;
            control.MouseMove += OnControlMouseMove;
            control.MouseLeave += (s, e) => { lastObject = null; };
            control.Disposed += (s, e) => { hooked.Remove(control); texts.Remove(control); titles.Remove(control); superTips.Remove(control); };
        }

        /// <summary>
        /// The tip shows at once on the mouse move that brings a new object, with no InitialDelay
        /// wait as DevExpress has, and then stays for AutoPopDelay milliseconds.
        /// </summary>
        void OnControlMouseMove(object sender, MouseEventArgs e)
        {
            var c = (Control)sender;
            if (GetActiveObjectInfo == null) return;
            var args = new ToolTipControllerGetActiveObjectInfoEventArgs(c, null, null, e.Location);
            GetActiveObjectInfo(this, args);
            var info = args.Info;
            if (info == null) { if (lastObject != null) { tip.Hide(c); lastObject = null; } return; }
            if (Equals(info.Object, lastObject)) return;
            lastObject = info.Object;
            string text = info.SuperTip != null && !info.SuperTip.IsEmpty ? info.SuperTip.ToString() : info.Text;
            if (!string.IsNullOrEmpty(info.Title)) text = info.Title + Environment.NewLine + text;
            var show = new ToolTipControllerShowEventArgs(c, info.Object, text) { Title = info.Title, SuperTip = info.SuperTip };
            BeforeShow?.Invoke(this, show);
            if (string.IsNullOrEmpty(show.ToolTip)) tip.Hide(c);
            else tip.Show(HtmlText.ToPlain(show.ToolTip), c, e.Location.X + 12, e.Location.Y + 18, tip.AutoPopDelay);
        }

        public void ShowHint(string toolTip) { ShowHint(toolTip, Control.MousePosition); }
        public void ShowHint(string toolTip, Point cursorPosition)
        {
            var f = Form.ActiveForm;
            if (f == null || string.IsNullOrEmpty(toolTip)) return;
            var p = f.PointToClient(cursorPosition);
            tip.Show(HtmlText.ToPlain(toolTip), f, p.X + 12, p.Y + 18, tip.AutoPopDelay);
        }
        public void ShowHint(string toolTip, string title) { ShowHint(string.IsNullOrEmpty(title) ? toolTip : title + Environment.NewLine + toolTip); }
        public void ShowHint(ToolTipControllerShowEventArgs args)
        {
            if (args == null) return;
            var text = args.SuperTip != null && !args.SuperTip.IsEmpty ? args.SuperTip.ToString() : args.ToolTip;
            if (!string.IsNullOrEmpty(args.Title)) text = args.Title + Environment.NewLine + text;
            if (args.SelectedControl != null && !string.IsNullOrEmpty(text))
            {
                var p = args.SelectedControl.PointToClient(Control.MousePosition);
                tip.Show(HtmlText.ToPlain(text), args.SelectedControl, p.X + 12, p.Y + 18, tip.AutoPopDelay);
            }
            else ShowHint(text);
        }

        public void HideHint()
        {
            foreach (var c in hooked) if (!c.IsDisposed) tip.Hide(c);
            var f = Form.ActiveForm;
            if (f != null) tip.Hide(f);
            lastObject = null;
        }

        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }
}
