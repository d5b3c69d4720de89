// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.BarListItem, a list item of a bar (shown as a
// plain entry; the files give it no strings).
namespace DevExpress.XtraBars
{
    public class BarListItem : BarItem
    {
    }
}
