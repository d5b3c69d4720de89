// Stand-in for the DevExpress WinForms suite (not served by any registry): PaintStyles.
namespace DevExpress.XtraEditors.Controls
{
    public enum PaintStyles { Default = 0, Light = 1 }
}
