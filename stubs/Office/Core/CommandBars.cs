// Stand-in for Microsoft.Office.Core.CommandBars: a host window's command bars by name or 1-based
// position, and FindControl across all of them (popups included). Hosts start with a "Menu Bar"
// whose "File" popup (id 30002) opens the bar named "File", and a "Standard" toolbar.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Core
{
    public class CommandBars : IEnumerable
    {
        private readonly List<CommandBar> bars = new List<CommandBar>();

        public CommandBars()
        {
            CommandBar menu = Add("Menu Bar");
            CommandBarPopup file = (CommandBarPopup)menu.Controls.Add(MsoControlType.msoControlPopup, 30002);
            file.Caption = "&File";
            file.CommandBar.Name = "File";
            bars.Add(file.CommandBar);
            Add("Standard");
        }

        public int Count => bars.Count;

        /// <summary>The window's menu bar.</summary>
        public CommandBar ActiveMenuBar => bars[0];

        public CommandBar this[object Index]
        {
            get
            {
                if (Index is string name)
                {
                    foreach (CommandBar b in bars)
                        if (string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase)) return b;
                    throw new ArgumentException("No command bar " + name);
                }
                return bars[Convert.ToInt32(Index) - 1];
            }
        }

        public CommandBar Add(object Name = null, object Position = null, object MenuBar = null, object Temporary = null)
        {
            CommandBar bar = new CommandBar(CommandBarControls.Given(Name) ? Convert.ToString(Name) : "Custom " + (bars.Count + 1));
            bars.Add(bar);
            return bar;
        }

        public CommandBarControl FindControl(object Type = null, object Id = null, object Tag = null, object Visible = null)
        {
            foreach (CommandBar b in bars)
            {
                CommandBarControl c = b.FindControl(Type, Id, Tag, Visible, true);
                if (c != null) return c;
            }
            return null;
        }

        public IEnumerator GetEnumerator() => bars.ToArray().GetEnumerator();
    }
}
