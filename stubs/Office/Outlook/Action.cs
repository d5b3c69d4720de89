// Stand-in for Microsoft.Office.Interop.Outlook.Action: an action an item offers (Reply, Forward ...).
// The add-ins only declare variables of it.
namespace Microsoft.Office.Interop.Outlook
{
    public class Action
    {
    }
}
