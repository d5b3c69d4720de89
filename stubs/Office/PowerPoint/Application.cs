// Stand-in for Microsoft.Office.Interop.PowerPoint.Application: Microsoft PowerPoint holding its open presentations (real files),
// the active one, its command bars and the events the add-ins handle.
using Microsoft.Office.Core;

namespace Microsoft.Office.Interop.PowerPoint
{
    public class Application
    {
        public Application(string version = "16.0")
        {
            Version = version;
            Presentations = new Presentations(this);
        }

        public string Name => "Microsoft PowerPoint";
        public string Version { get; }
        public bool Visible { get; set; } = true;
        public bool DisplayAlerts { get; set; } = true;
        public CommandBars CommandBars { get; } = new CommandBars();
        public Presentations Presentations { get; }
        /// <summary>
        /// With no presentation open, this gives null here, unlike PowerPoint, which throws.
        /// </summary>
        public Presentation ActivePresentation => Presentations.Active;

        internal EApplication_PresentationOpenEventHandler PresentationOpenHandlers;
        public event EApplication_PresentationOpenEventHandler PresentationOpen { add { PresentationOpenHandlers += value; } remove { PresentationOpenHandlers -= value; } }
        internal EApplication_PresentationCloseEventHandler PresentationCloseHandlers;
        public event EApplication_PresentationCloseEventHandler PresentationClose { add { PresentationCloseHandlers += value; } remove { PresentationCloseHandlers -= value; } }
        internal EApplication_WindowActivateEventHandler WindowActivateHandlers;
        public event EApplication_WindowActivateEventHandler WindowActivate { add { WindowActivateHandlers += value; } remove { WindowActivateHandlers -= value; } }
        internal EApplication_WindowDeactivateEventHandler WindowDeactivateHandlers;
        public event EApplication_WindowDeactivateEventHandler WindowDeactivate { add { WindowDeactivateHandlers += value; } remove { WindowDeactivateHandlers -= value; } }
    }
}
