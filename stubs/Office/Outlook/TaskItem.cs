// Stand-in for Microsoft.Office.Interop.Outlook.TaskItem: a task kept as a .msg file (see OutlookItem).
namespace Microsoft.Office.Interop.Outlook
{
    public class TaskItem : OutlookItem
    {
        public TaskItem(string path, MAPIFolder parent) : base(path, parent) { }
    }
}
