// Stand-in for the DevExpress WinForms suite (not served by any registry): ColorEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A colour editor: shows the colour and its name; its drop-down is a real ColorDialog. EditValue is a Color
    /// (an Integer with StoreColorAsInteger).</summary>
    public class ColorEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemColorEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemColorEdit Properties => (RepositoryItemColorEdit)base.Properties;
        public override string EditorTypeName => "ColorEdit";

        public Color Color
        {
            get => RepositoryItemColorEdit.ToColor(EditValue);
            set => EditValue = Properties.StoreColorAsInteger ? (object)value.ToArgb() : value;
        }

        protected override void OnInnerTextChanged() { }
        public override string DisplayText => Properties.GetDisplayText(EditValue);

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is TextBox tb) tb.ReadOnly = true;
        }

        /// <summary>
        /// DevExpress ColorEdit draws a small colour box beside the colour's name; this stub
        /// instead paints the whole text box in any opaque colour, with white or black text chosen
        /// by the colour's brightness.
        /// </summary>
        protected override void UpdateInnerControl()
        {
            base.UpdateInnerControl();
            var c = Color;
            if (InnerControl is TextBox tb && !c.IsEmpty && c.A == 255)
            {
                tb.BackColor = c;
                tb.ForeColor = c.GetBrightness() < 0.5f ? Color.White : Color.Black;
            }
        }

        protected override void OpenPopupWindow()
        {
            using (var dlg = new ColorDialog { Color = Color.IsEmpty ? Color.Black : Color, FullOpen = Properties.ShowCustomColors })
            {
                if (Properties.CustomColors != null && Properties.CustomColors.Length > 0)
                {
                    var custom = new int[Properties.CustomColors.Length];
                    for (int i = 0; i < custom.Length; i++) custom[i] = ColorTranslator.ToOle(Properties.CustomColors[i]);
                    dlg.CustomColors = custom;
                }
                bool ok = dlg.ShowDialog(FindForm()) == DialogResult.OK;
                if (ok) Color = dlg.Color;
                OnPopupWindowClosed(ok ? PopupCloseMode.Normal : PopupCloseMode.Cancel, ok);
            }
        }
    }
}
