// Stand-in for the DevExpress WinForms suite (not served by any registry): ScrollThumbStyle.
namespace DevExpress.XtraEditors.Repository
{
    public enum ScrollThumbStyle { Default = 0, ArrowDownRight = 1, Rectangle = 2 }
}
