// Stand-in for the DevExpress WinForms suite (not served by any registry): IXtraTab.
using System.Drawing;

namespace DevExpress.XtraTab
{
    /// <summary>What tab view infos and painters see of a tab control.</summary>
    public interface IXtraTab
    {
        int PageCount { get; }
        IXtraTabPage GetTabPage(int index);
        Rectangle Bounds { get; }
        System.Windows.Forms.Control OwnerControl { get; }
    }
}
