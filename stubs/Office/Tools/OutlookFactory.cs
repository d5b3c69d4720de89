// Stand-in for Microsoft.Office.Tools.Outlook.Factory: the factory of an Outlook add-in.
namespace Microsoft.Office.Tools.Outlook
{
    public interface Factory : Microsoft.Office.Tools.Factory { }
}
