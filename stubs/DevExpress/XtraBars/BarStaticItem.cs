// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarStaticItem, a text (status) item shown as a label.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class BarStaticItem : BarItem
    {
        private BarStaticItemSize autoSize = BarStaticItemSize.Content;

        public BarStaticItemSize AutoSize
        {
            get { return autoSize; }
            set { autoSize = value; UpdateUI(); }
        }

        public StringAlignment TextAlignment { get; set; }

        internal override ToolStripItem CreateEntry(BarItemLink link, BarPlace place)
        {
            ToolStripItem entry = place == BarPlace.StatusBar ? new ToolStripStatusLabel() : (ToolStripItem)new ToolStripLabel();
            entry.Click += delegate { OnClick(link); };
            return entry;
        }

        internal override void ApplyEntry(BarEntry entry)
        {
            base.ApplyEntry(entry);
            ToolStripStatusLabel status = entry.Item as ToolStripStatusLabel;
            if (status != null) status.Spring = autoSize == BarStaticItemSize.Spring;
            entry.Item.TextAlign = TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight
                : TextAlignment == StringAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
        }
    }
}
