// Stand-in for LogicNP.EZNamespaceExtensions.ShellViewItems: which items of a view are asked for, the shell's
// SVGIO_SELECTION (1).
namespace LogicNP.EZNamespaceExtensions
{
    public enum ShellViewItems
    {
        SelectedItems = 1
    }
}
