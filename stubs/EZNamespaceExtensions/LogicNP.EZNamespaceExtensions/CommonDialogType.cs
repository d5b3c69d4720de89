// Stand-in for LogicNP.EZNamespaceExtensions.CommonDialogType: what shows a folder (NSEFolder.HostType). 0: an
// Explorer window or an Open dialog (read-only details), 1: a Save dialog (callers give it as a number),
// 2: a folder browser dialog.
namespace LogicNP.EZNamespaceExtensions
{
    public enum CommonDialogType
    {
        ROfd = 0,
        FBpath = 2
    }
}
