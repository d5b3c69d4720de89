// Stand-in for the DevExpress WinForms suite (not served by any registry): FormBorderEffect.
namespace DevExpress.XtraEditors
{
    public enum FormBorderEffect { Default = 0, None = 1, Shadow = 2, Glow = 3 }
}
