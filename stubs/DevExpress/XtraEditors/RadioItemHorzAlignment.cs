// Stand-in for the DevExpress WinForms suite (not served by any registry): RadioItemHorzAlignment.
namespace DevExpress.XtraEditors
{
    public enum RadioItemHorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
}
