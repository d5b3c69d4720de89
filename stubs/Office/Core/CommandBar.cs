// Stand-in for Microsoft.Office.Core.CommandBar: a menu bar, menu or toolbar with its controls,
// and FindControl by type, id and tag (into popups when Recursive).
using System;

namespace Microsoft.Office.Core
{
    public class CommandBar
    {
        public CommandBar(string name)
        {
            Name = name;
            Controls = new CommandBarControls(this);
        }

        public string Name { get; set; }
        public bool Visible { get; set; } = true;
        public CommandBarControls Controls { get; }

        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null, object Recursive = null)
        {
            bool recursive = CommandBarControls.Given(Recursive) && Convert.ToBoolean(Recursive);
            foreach (CommandBarControl c in Controls)
            {
                if (Matches(c, Type, Id, Tag, Visible)) return c;
                if (recursive && c is CommandBarPopup p)
                {
                    CommandBarControl found = p.CommandBar.FindControl(Type, Id, Tag, Visible, Recursive);
                    if (found != null) return found;
                }
            }
            return null;
        }

        internal static bool Matches(CommandBarControl c, object Type, object Id, object Tag, object Visible)
        {
            if (CommandBarControls.Given(Type) && (int)c.Type != Convert.ToInt32(Type)) return false;
            if (CommandBarControls.Given(Id) && c.Id != Convert.ToInt32(Id)) return false;
            if (CommandBarControls.Given(Tag) && c.Tag != Convert.ToString(Tag)) return false;
            // With Visible true, this stub checks only the control's own Visible flag, while
            // Office also leaves out controls on hidden toolbars and in submenus that are not
            // open.
            if (CommandBarControls.Given(Visible) && Convert.ToBoolean(Visible) && !c.Visible) return false;
            return true;
        }
    }
}
