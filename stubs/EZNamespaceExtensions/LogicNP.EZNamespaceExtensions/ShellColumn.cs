// Stand-in for LogicNP.EZNamespaceExtensions.ShellColumn: a column of the shell's details view (0 the name)
// that items are sorted by.
namespace LogicNP.EZNamespaceExtensions
{
    public class ShellColumn
    {
        public ShellColumn(int index)
        {
            Index = index;
        }

        public int Index { get; private set; }
    }
}
