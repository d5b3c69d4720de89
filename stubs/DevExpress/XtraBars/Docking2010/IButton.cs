// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking2010.IButton, a header button.
namespace DevExpress.XtraBars.Docking2010
{
    public interface IButton
    {
        string Caption { get; }
        bool Visible { get; }
    }
}
