// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseToolTipItem.
using System.Drawing;

namespace DevExpress.Utils
{
    /// <summary>One line of a SuperToolTip.</summary>
    public abstract class BaseToolTipItem
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public object Tag { get; set; }
        internal abstract string PlainText { get; }
    }
}
