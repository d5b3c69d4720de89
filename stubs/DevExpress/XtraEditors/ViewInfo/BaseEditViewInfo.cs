// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseEditViewInfo.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraEditors.ViewInfo
{
    /// <summary>Layout of an editor: its client area, the area of its text box, and its border.</summary>
    public class BaseEditViewInfo
    {
        internal BaseEditViewInfo(BaseEdit edit) { OwnerEdit = edit; }
        public BaseEdit OwnerEdit { get; }
        public Rectangle ClientRect => OwnerEdit.ClientRectangle;
        public Rectangle MaskBoxRect => OwnerEdit.InnerControl != null ? OwnerEdit.InnerControl.Bounds : OwnerEdit.ClientRectangle;
        /// <summary>Turns client bounds into bounds with the editor's border.</summary>
        public ObjectPainter BorderPainter { get; } = new BorderPainter();
    }
}
