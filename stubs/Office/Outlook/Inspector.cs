// Stand-in for Microsoft.Office.Interop.Outlook.Inspector: the window an item is open in, with its
// own command bars; Activate raises Activate, closing it (_Inspector.Close) raises Close.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Outlook
{
    public class Inspector : _Inspector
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
        public event InspectorEvents_10_CloseEventHandler Close;

        /// <summary>The inspectors the window is one of.</summary>
        internal Inspectors Owner { get; set; }

        void _Inspector.Close(OlInspectorClose SaveMode)
        {
            if (SaveMode == OlInspectorClose.olSave) ((OutlookItem)CurrentItem).Save();
            HostEvents.Raise(Close);
            Owner?.Remove(this);
        }

        public void Display(object Modal = null)
        {
            HostEvents.Raise(Activate);
        }
    }
}
