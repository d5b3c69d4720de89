// Stand-in for LogicNP.EZNamespaceExtensions.CommonDialogNotificationState: what a view tells a common dialog
// about its selection (a file selected enables Open/Save, a folder a folder browser's OK).
namespace LogicNP.EZNamespaceExtensions
{
    public enum CommonDialogNotificationState
    {
        FileSelected,
        FileNotSelected,
        FolderSelected
    }
}
