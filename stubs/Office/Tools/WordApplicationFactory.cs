// Stand-in for Microsoft.Office.Tools.Word.ApplicationFactory: the factory of a Word add-in.
namespace Microsoft.Office.Tools.Word
{
    public interface ApplicationFactory : Microsoft.Office.Tools.Factory { }
}
