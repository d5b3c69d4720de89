// Stand-in for the DevExpress WinForms suite (not served by any registry): HorzAlignment.
namespace DevExpress.Utils
{
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
}
