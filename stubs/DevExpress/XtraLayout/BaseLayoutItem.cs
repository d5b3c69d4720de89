// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseLayoutItem.
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout
{
    /// <summary>An item of a layout: its size limits, padding and spacing, and its place relative to other items
    /// (Move puts it beside another item). Card views read these to place their fields.</summary>
    public class BaseLayoutItem : Component
    {
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool TextVisible { get; set; } = true;
        public LayoutVisibility Visibility { get; set; }
        public Utils.Padding Padding { get; set; }
        public Utils.Padding Spacing { get; set; }
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public Size Size { get; set; }
        public bool AllowHotTrack { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public BaseLayoutItemOptionsToolTip OptionsToolTip { get; } = new BaseLayoutItemOptionsToolTip();

        /// <summary>The item this one was moved beside, and on which side.</summary>
        public BaseLayoutItem MovedBeside { get; private set; }
        public InsertType MovedTo { get; private set; }

        public void Move(BaseLayoutItem baseItem, InsertType insertType)
        {
            MovedBeside = baseItem;
            MovedTo = insertType;
        }
    }
}
