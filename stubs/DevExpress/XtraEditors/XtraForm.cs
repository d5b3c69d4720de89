// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraForm.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A form: a real Form with Appearance (font, colours) applied; skin settings are remembered.</summary>
    public class XtraForm : Form
    {
        readonly AppearanceObject appearance = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;
        FormIconOptions iconOptions;

        public XtraForm()
        {
            lookAndFeel = new UserLookAndFeel(this);
            appearance.Changed += (s, e) => ApplyAppearance();
            if (XtraMessageBox.UiContext == null) XtraMessageBox.UiContext = System.Threading.SynchronizationContext.Current;
        }

        public AppearanceObject Appearance => appearance;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public FormIconOptions IconOptions => iconOptions ?? (iconOptions = new FormIconOptions(this));
        public FormBorderEffect FormBorderEffect { get; set; }
        public string HtmlText { get => Text; set => Text = HtmlTextPlain(value); }
        /// <summary>The designer's stored background image and its layout: the form's own BackgroundImage(Layout).</summary>
        public Image BackgroundImageStore { get => BackgroundImage; set => BackgroundImage = value; }
        public ImageLayout BackgroundImageLayoutStore { get => BackgroundImageLayout; set => BackgroundImageLayout = value; }

        /// <summary>The form's scale against 96 DPI, from its device context.</summary>
        public ScaleDPIInfo ScaleDPI => new ScaleDPIInfo(this);

        static string HtmlTextPlain(string s) => DevExpress.Utils.HtmlText.ToPlain(s);

        void ApplyAppearance()
        {
            var a = appearance;
            if (a.Options.UseFont && a.FontOrNull != null) Font = a.GetFont(Font);
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) ForeColor = a.ForeColor;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) BackColor = a.BackColor;
        }
    }
}
