// Stand-in for Microsoft.Office.Core.CommandBarControls: the controls of a command bar, by 1-based
// position or caption ("&" ignored), and adding buttons and popups at a position.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Microsoft.Office.Core
{
    public class CommandBarControls : IEnumerable
    {
        private readonly List<CommandBarControl> items = new List<CommandBarControl>();
        private readonly CommandBar bar;

        internal CommandBarControls(CommandBar bar) { this.bar = bar; }

        public int Count => items.Count;

        public CommandBarControl this[object Index]
        {
            get
            {
                if (Index is string name)
                {
                    foreach (CommandBarControl c in items)
                        if (string.Equals(c.Caption.Replace("&", ""), name.Replace("&", ""), StringComparison.OrdinalIgnoreCase)) return c;
                    throw new ArgumentException("No control " + name);
                }
                return items[Convert.ToInt32(Index) - 1];
            }
        }

        /// <summary>Adds a control of the type (a button when none is given) before the 1-based position Before (at the end when none).</summary>
        public CommandBarControl Add(object Type = null, object Id = null, object Parameter = null, object Before = null, object Temporary = null)
        {
            MsoControlType type = Given(Type) ? (MsoControlType)Convert.ToInt32(Type) : MsoControlType.msoControlButton;
            CommandBarControl c = type == MsoControlType.msoControlPopup ? new CommandBarPopup() : (CommandBarControl)new CommandBarButton();
            c.Type = type;
            if (Given(Id)) c.Id = Convert.ToInt32(Id);
            if (Given(Temporary)) c.Temporary = Convert.ToBoolean(Temporary);
            c.Parent = bar;
            int at = Given(Before) ? Math.Max(0, Math.Min(items.Count, Convert.ToInt32(Before) - 1)) : items.Count;
            items.Insert(at, c);
            return c;
        }

        internal void Remove(CommandBarControl c) { items.Remove(c); }

        internal static bool Given(object value) => value != null && !(value is System.Reflection.Missing);

        public IEnumerator GetEnumerator() => items.ToArray().GetEnumerator();
    }
}
