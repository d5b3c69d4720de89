// Part of the Office stand-in (no public type of Office): a button, toggle button or check box of
// an add-in's Ribbon XML as the host shows it (see CustomUIHost). Click is the user's click: while
// the control is enabled and visible, a button calls its onAction(control), a toggle button or
// check box turns over and calls onAction(control, pressed). A callback that fails is dropped, as
// Office does (the error goes to the standard error).
using System;
using System.Xml.Linq;

namespace Microsoft.Office.Core
{
    public class CustomUIControl : IRibbonControl
    {
        private readonly CustomUIHost host;
        private readonly XElement element;

        internal CustomUIControl(CustomUIHost host, string ribbonId, string kind, XElement element, object context)
        {
            this.host = host;
            this.element = element;
            RibbonId = ribbonId;
            Kind = kind;
            Context = context;
            Id = Attr("id") ?? Attr("idMso") ?? "";
            Tag = Attr("tag") ?? "";
        }

        public string Id { get; }
        public string Tag { get; }
        public object Context { get; }
        /// <summary>The ribbon ID of the window kind the control is shown for.</summary>
        public string RibbonId { get; }
        /// <summary>button, toggleButton or checkBox.</summary>
        public string Kind { get; }
        public string Label { get; private set; } = "";
        public bool Enabled { get; private set; } = true;
        public bool Visible { get; private set; } = true;
        public bool Pressed { get; private set; }

        private string Attr(string name) => (string)element.Attribute(name);

        private bool State(string name, string getter, bool standard)
        {
            if (Attr(getter) != null) return Convert.ToBoolean(host.Call(Attr(getter), this));
            return Attr(name) == null ? standard : Convert.ToBoolean(Attr(name));
        }

        /// <summary>
        /// Asks the attributes and callbacks again (the ribbon was loaded or invalidated). As in
        /// Office, a callback that fails leaves the state as it was (the error goes to the standard error).
        /// </summary>
        internal void Refresh()
        {
            try
            {
                Ask();
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine("Ribbon callback failed for " + Id + ": " + ex.Message);
            }
        }

        private void Ask()
        {
            Label = Attr("getLabel") != null ? Convert.ToString(host.Call(Attr("getLabel"), this)) : Attr("label") ?? "";
            Enabled = State("enabled", "getEnabled", true);
            Visible = State("visible", "getVisible", true);
            if (Kind != "button") Pressed = State("pressed", "getPressed", false);
        }

        public void Click()
        {
            if (!Enabled || !Visible || Attr("onAction") == null) return;
            try
            {
                if (Kind == "button")
                    host.Call(Attr("onAction"), this);
                else
                {
                    Pressed = !Pressed;
                    host.Call(Attr("onAction"), this, Pressed);
                }
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine("Ribbon callback failed for " + Id + ": " + ex.Message);
            }
        }
    }
}
