// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.StandaloneBarDockControl, a dock control placed
// anywhere on a form, holding the bars that name it.
namespace DevExpress.XtraBars
{
    public class StandaloneBarDockControl : BarDockControl
    {
        // A vertical standalone control stacks its bars' items top to bottom.
        public bool IsVertical { get; set; }
    }
}
