// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupContainerEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>An editor whose drop-down shows a PopupContainerControl (Properties.PopupControl).</summary>
    public class PopupContainerEdit : PopupBaseEdit
    {
        PopupBaseForm window;
        public override PopupBaseForm PopupWindow => window;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupContainerEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemPopupContainerEdit Properties => (RepositoryItemPopupContainerEdit)base.Properties;
        public override string EditorTypeName => "PopupContainerEdit";

        protected override void OpenPopupWindow()
        {
            var c = Properties.PopupControl;
            if (c == null) { OnPopupWindowClosed(PopupCloseMode.Cancel, false); return; }
            c.OwnerEdit = this;
            var size = new Size(Math.Max(c.Width, Properties.PopupFormMinSize.Width), Math.Max(c.Height, Properties.PopupFormMinSize.Height));
            window = new PopupBaseForm(c);
            window.PopupClosed += (s, e) =>
            {
                var w = window; window = null;
                w.Release(); c.OwnerEdit = null;
                OnPopupWindowClosed(PopupCloseMode.Normal, true);
                w.Dispose();
            };
            window.ShowUnder(this, size);
        }

        protected override void ClosePopupWindow(PopupCloseMode mode) { window?.Close(); }
    }
}
