// Stand-in for the DevExpress WinForms suite (not served by any registry): BaseTabControlViewInfo.
using System.Drawing;

namespace DevExpress.XtraTab.ViewInfo
{
    /// <summary>Computes the layout of a tab control: the page client bounds within the control's bounds.</summary>
    public class BaseTabControlViewInfo
    {
        public BaseTabControlViewInfo(IXtraTab tabControl) { TabControl = tabControl; }
        public IXtraTab TabControl { get; }

        /// <summary>The area the selected page fills.</summary>
        protected virtual Rectangle CalcClientBounds(Graphics g, Rectangle bounds) => bounds;

    }
}
