// Stand-in for the DevExpress WinForms suite (not served by any registry): HKeyPrefix.
namespace DevExpress.Utils
{
    public enum HKeyPrefix { Default = 0, None = 1, Show = 2, Hide = 3 }
}
