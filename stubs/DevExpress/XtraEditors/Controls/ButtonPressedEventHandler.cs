// Stand-in for the DevExpress WinForms suite (not served by any registry): ButtonPressedEventHandler.
namespace DevExpress.XtraEditors.Controls
{
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);
}
