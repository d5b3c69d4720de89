// Stand-in for Microsoft.Office.Interop.Outlook.Explorer: the main window showing a folder, with
// its command bars and the items the user selected (AddToSelection/ClearSelection raise
// SelectionChange).
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public class Explorer
    {
        private readonly Selection selection = new Selection();

        internal Explorer(MAPIFolder folder)
        {
            CurrentFolder = folder;
        }

        public MAPIFolder CurrentFolder { get; set; }
        public CommandBars CommandBars { get; } = new CommandBars();
        public Selection Selection => selection;
        public string Caption => CurrentFolder.Name + " - Outlook";

        public event ExplorerEvents_10_SelectionChangeEventHandler SelectionChange;

        public void AddToSelection(object Item)
        {
            selection.items.Add(Item);
            HostEvents.Raise(SelectionChange);
        }

        public void ClearSelection()
        {
            selection.items.Clear();
            HostEvents.Raise(SelectionChange);
        }
    }
}
