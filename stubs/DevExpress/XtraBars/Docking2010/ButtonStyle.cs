// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking2010.ButtonStyle.
namespace DevExpress.XtraBars.Docking2010
{
    public enum ButtonStyle
    {
        PushButton = 0,
        CheckButton = 1
    }
}
