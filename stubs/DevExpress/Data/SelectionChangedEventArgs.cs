// Stand-in for the DevExpress WinForms suite (not served by any registry): SelectionChangedEventArgs.
using System;

namespace DevExpress.Data
{
    /// <summary>Which row the selection changed at (ControllerRow), and how.</summary>
    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs() : this(CollectionChangeAction.Refresh, -1) { }
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
}
