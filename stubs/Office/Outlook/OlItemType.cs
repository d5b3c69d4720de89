// Stand-in for Microsoft.Office.Interop.Outlook.OlItemType: the kinds of item Application.CreateItem makes.
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType
    {
        olMailItem = 0
    }
}
