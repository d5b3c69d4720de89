// Part of the Office stand-in (no public type of Office): what the host does with an add-in's
// Ribbon XML (IRibbonExtensibility.GetCustomUI). Load reads the XML of one ribbon the host shows
// (by its ribbon ID: "Microsoft.Word.Document", "Microsoft.Outlook.Explorer",
// "Microsoft.Outlook.Mail.Read" ...), calls the customUI's onLoad callback with this object (the
// add-in's IRibbonUI, one for all its ribbons, as in Office) and shows the buttons, toggle
// buttons and check boxes of its tabs and context menus. A control's label, enabled, visible and
// pressed state come from its attributes or its get... callbacks, asked when the ribbon loads and
// again after Invalidate or InvalidateControl. Callbacks are the add-in object's public methods of
// those names (case ignored, as Office calls them through IDispatch).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;

namespace Microsoft.Office.Core
{
    public class CustomUIHost : IRibbonUI
    {
        private readonly List<CustomUIControl> controls = new List<CustomUIControl>();

        public CustomUIHost(IRibbonExtensibility addIn)
        {
            AddIn = addIn;
        }

        public IRibbonExtensibility AddIn { get; }

        /// <summary>Every control of the ribbons loaded so far.</summary>
        public IList<CustomUIControl> Controls => controls.AsReadOnly();

        /// <summary>The control of that id (on the ribbon of that ID when one is given).</summary>
        public CustomUIControl Control(string id, string ribbonId = null)
        {
            CustomUIControl c = controls.FirstOrDefault(x => x.Id == id && (ribbonId == null || x.RibbonId == ribbonId));
            if (c == null) throw new ArgumentException("The ribbon has no control " + id);
            return c;
        }

        /// <summary>
        /// Shows the add-in's ribbon for a window of that kind (context: the window, given to the
        /// callbacks as IRibbonControl.Context). An add-in with nothing for the ID adds no controls.
        /// </summary>
        public IList<CustomUIControl> Load(string ribbonId, object context = null)
        {
            string xml = AddIn.GetCustomUI(ribbonId);
            var added = new List<CustomUIControl>();
            if (string.IsNullOrEmpty(xml)) return added;
            XElement root = XElement.Parse(xml);
            foreach (XElement e in root.Descendants())
            {
                string kind = e.Name.LocalName;
                if (kind != "button" && kind != "toggleButton" && kind != "checkBox") continue;
                var c = new CustomUIControl(this, ribbonId, kind, e, context);
                controls.Add(c);
                added.Add(c);
            }
            string onLoad = (string)root.Attribute("onLoad");
            if (!string.IsNullOrEmpty(onLoad)) Call(onLoad, this);
            foreach (CustomUIControl c in added) c.Refresh();
            return added;
        }

        public void Invalidate()
        {
            foreach (CustomUIControl c in controls) c.Refresh();
        }

        public void InvalidateControl(string ControlID)
        {
            foreach (CustomUIControl c in controls.Where(x => x.Id == ControlID)) c.Refresh();
        }

        /// <summary>Calls the add-in's callback of that name with the arguments; gives what it returns.</summary>
        internal object Call(string name, params object[] args)
        {
            MethodInfo m = AddIn.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
                .FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) && x.GetParameters().Length == args.Length);
            if (m == null) throw new MissingMethodException(AddIn.GetType().FullName, name);
            try
            {
                return m.Invoke(AddIn, args);
            }
            catch (TargetInvocationException ex)
            {
                throw ex.InnerException;
            }
        }
    }
}
