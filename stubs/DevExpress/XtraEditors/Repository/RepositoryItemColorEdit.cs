// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemColorEdit.
using System;
using System.Drawing;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemColorEdit : RepositoryItemPopupBase
    {
        public override string EditorTypeName => "ColorEdit";
        public Color[] CustomColors { get; set; } = new Color[0];
        public bool StoreColorAsInteger { get; set; }
        public bool ShowColorDialog { get; set; } = true;
        public bool ShowCustomColors { get; set; } = true;
        public HorzAlignment ColorAlignment { get; set; }
        public ColorText ColorText { get; set; }

        internal static Color ToColor(object value)
        {
            if (value is Color c) return c;
            if (value is int i) return Color.FromArgb(i);
            if (value is string s && s.Length > 0) { try { return ColorTranslator.FromHtml(s); } catch (Exception) { return Color.Empty; } }
            return Color.Empty;
        }

        public override string GetDisplayText(FormatInfo format, object editValue)
        {
            var c = ToColor(editValue);
            if (c.IsEmpty) return NullText;
            return c.IsNamedColor ? c.Name : c.R + ", " + c.G + ", " + c.B;
        }
    }
}
