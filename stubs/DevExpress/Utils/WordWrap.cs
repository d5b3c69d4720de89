// Stand-in for the DevExpress WinForms suite (not served by any registry): WordWrap.
namespace DevExpress.Utils
{
    public enum WordWrap { Default = 0, NoWrap = 1, Wrap = 2, True = Wrap }
}
