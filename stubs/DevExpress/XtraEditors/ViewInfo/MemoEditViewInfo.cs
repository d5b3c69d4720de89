// Stand-in for the DevExpress WinForms suite (not served by any registry): MemoEditViewInfo.
using System.Windows.Forms;
using DevExpress.Utils.Drawing;

namespace DevExpress.XtraEditors.ViewInfo
{
    public class MemoEditViewInfo : BaseEditViewInfo
    {
        internal MemoEditViewInfo(MemoEdit edit) : base(edit) { }

        /// <summary>The height the memo's whole text takes when wrapped at the given width.</summary>
        public int CalcHeight(GraphicsCache cache, int width)
        {
            var text = OwnerEdit.Text;
            if (string.IsNullOrEmpty(text)) text = " ";
            if (text.EndsWith("\n")) text += " ";
            var flags = TextFormatFlags.WordBreak | TextFormatFlags.TextBoxControl | TextFormatFlags.NoPrefix;
            var size = cache?.Graphics != null
                ? TextRenderer.MeasureText(cache.Graphics, text, OwnerEdit.InnerControl.Font, new System.Drawing.Size(System.Math.Max(1, width), int.MaxValue), flags)
                : TextRenderer.MeasureText(text, OwnerEdit.InnerControl.Font, new System.Drawing.Size(System.Math.Max(1, width), int.MaxValue), flags);
            return size.Height;
        }
    }
}
