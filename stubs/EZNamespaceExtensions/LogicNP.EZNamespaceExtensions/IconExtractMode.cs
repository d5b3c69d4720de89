// Stand-in for LogicNP.EZNamespaceExtensions.IconExtractMode: how the icon file of GetIconFileAndIndex is read
// (callers give it as a number). The stand-in reads a file of that name, else an embedded resource of that name.
namespace LogicNP.EZNamespaceExtensions
{
    public enum IconExtractMode
    {
    }
}
