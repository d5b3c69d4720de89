// Stand-in for Microsoft.Office.Interop.Excel.Application: Microsoft Excel holding its open workbooks (real files),
// the active one, its command bars and the events the add-ins handle.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        /// <summary>
        /// Version is whatever the constructor is given, "16.0" unless told otherwise, whereas
        /// Excel reports the version actually installed.
        /// </summary>
        public Application(string version = "16.0")
        {
            Version = version;
            Workbooks = new Workbooks(this);
        }

        public string Name => "Microsoft Excel";
        public string Version { get; }
        public bool Visible { get; set; } = true;
        public bool DisplayAlerts { get; set; } = true;
        public CommandBars CommandBars { get; } = new CommandBars();
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook => Workbooks.Active;

        internal AppEvents_WorkbookOpenEventHandler WorkbookOpenHandlers;
        public event AppEvents_WorkbookOpenEventHandler WorkbookOpen { add { WorkbookOpenHandlers += value; } remove { WorkbookOpenHandlers -= value; } }
        internal AppEvents_WorkbookActivateEventHandler WorkbookActivateHandlers;
        public event AppEvents_WorkbookActivateEventHandler WorkbookActivate { add { WorkbookActivateHandlers += value; } remove { WorkbookActivateHandlers -= value; } }
        internal AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeCloseHandlers;
        public event AppEvents_WorkbookBeforeCloseEventHandler WorkbookBeforeClose { add { WorkbookBeforeCloseHandlers += value; } remove { WorkbookBeforeCloseHandlers -= value; } }
        internal AppEvents_WindowActivateEventHandler WindowActivateHandlers;
        public event AppEvents_WindowActivateEventHandler WindowActivate { add { WindowActivateHandlers += value; } remove { WindowActivateHandlers -= value; } }
        internal AppEvents_WindowDeactivateEventHandler WindowDeactivateHandlers;
        public event AppEvents_WindowDeactivateEventHandler WindowDeactivate { add { WindowDeactivateHandlers += value; } remove { WindowDeactivateHandlers -= value; } }
    }
}
