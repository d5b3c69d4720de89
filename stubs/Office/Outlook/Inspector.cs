// Stand-in for Microsoft.Office.Interop.Outlook.Inspector: the window an item is open in, with its
// own command bars; Activate raises Activate.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public class Inspector
    {
        internal Inspector(object item)
        {
            CurrentItem = item;
        }

        public object CurrentItem { get; }
        public CommandBars CommandBars { get; } = new CommandBars();
        public string Caption => ((OutlookItem)CurrentItem).Subject + " - Message";
        /// <summary>Items are shown in the plain editor here, never in Word.</summary>
        public bool IsWordMail() => false;
        public object WordEditor => null;

        public event InspectorEvents_10_ActivateEventHandler Activate;

        public void Display(object Modal = null)
        {
            HostEvents.Raise(Activate);
        }
    }
}
