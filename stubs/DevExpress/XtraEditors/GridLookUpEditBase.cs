// Stand-in for the DevExpress WinForms suite (not served by any registry): GridLookUpEditBase.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A lookup editor whose drop-down is a grid (Properties.View over Properties.DataSource). Clicking a row (or
    /// Enter) takes that row's ValueMember field as EditValue; the text shows its DisplayMember field.</summary>
    public class GridLookUpEditBase : LookUpEditBase
    {
        PopupBaseForm window;

        protected override Control CreateInner() => new TextBoxMaskBox { ReadOnly = true };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemGridLookUpEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemGridLookUpEditBase Properties => (RepositoryItemGridLookUpEditBase)base.Properties;
        public override string EditorTypeName => "GridLookUpEdit";
        public override PopupBaseForm PopupWindow => window;

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is TextBox tb) tb.ReadOnly = true;
        }

        protected override void UpdateInnerControl()
        {
            var t = DisplayText;
            if (InnerControl.Text != t) InnerControl.Text = t;
        }

        protected override void OpenPopupWindow()
        {
            var grid = Properties.PopupGrid;
            var view = Properties.View;
            grid.Dock = DockStyle.None;
            EventHandler pick = null;
            pick = (s, e) =>
            {
                var row = view.GetRow(view.FocusedRowHandle);
                if (row != null) EditValue = RepositoryItemLookUpEditBase.FieldValue(row, Properties.ValueMember);
                window?.Close();
            };
            KeyEventHandler keys = (s, e) => { if (e.KeyCode == Keys.Enter) { pick(s, e); e.Handled = true; } };
            grid.Click += pick;
            grid.KeyDown += keys;
            window = new PopupBaseForm(grid);
            window.PopupClosed += (s, e) =>
            {
                grid.Click -= pick; grid.KeyDown -= keys;
                var w = window; window = null;
                w.Release();
                OnPopupWindowClosed(PopupCloseMode.Normal, true);
                w.Dispose();
            };
            int width = Properties.PopupWidthMode == PopupWidthMode.UseEditorWidth ? Width : Math.Max(Width, Properties.PopupFormMinSize.Width > 0 ? Properties.PopupFormMinSize.Width : 300);
            window.ShowUnder(this, new Size(width, Math.Max(Properties.PopupFormMinSize.Height, 200)));
        }

        protected override void ClosePopupWindow(PopupCloseMode mode) { window?.Close(); }
    }
}
