// Stand-in for the DevExpress WinForms suite (not served by any registry): GroupElementLocation.
namespace DevExpress.Utils
{
    public enum GroupElementLocation { Default = 0, BeforeText = 1, AfterText = 2 }
}
