// Stand-in for the DevExpress WinForms suite (not served by any registry): FormShowMode.
namespace DevExpress.XtraEditors
{
    public enum FormShowMode { Default = 0, AfterInitialization = 1 }
}
