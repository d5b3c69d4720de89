// Stand-in for a PDF-XChange editor command bar, menu, pane line and pane (IUIX_CmdBar, IUIX_CmdMenu,
// IUIX_CmdLine, IUIX_CmdPane): an ordered list of command items; a pane's lines and a line's bars are
// further bars named after their place.
using System;
using System.Collections.Generic;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiCmdBar : IUIX_CmdBar, IUIX_CmdMenu, IUIX_CmdLine, IUIX_CmdPane
    {
        private readonly EditorHost host;
        public readonly string Name;
        public readonly List<UiCmdItem> Items = new List<UiCmdItem>();
        public bool Visible = true;

        public UiCmdBar(EditorHost host, string name)
        {
            this.host = host;
            Name = name;
        }

        public IUIX_CmdItem FindFirstItemByCmdID(int id) { return Items.Find(i => i.Cmd.ID == id); }

        public IUIX_CmdItem FindFirstItemByCmdName(string name)
        {
            int id = host.Str2ID(name, false);
            return id == 0 ? null : FindFirstItemByCmdID(id);
        }

        public UiCmdItem InsertItem(IUIX_Cmd cmd)
        {
            return (UiCmdItem)InsertItem(cmd, -1, 0, 0, 0);
        }

        public IUIX_CmdItem InsertItem(IUIX_Cmd cmd, int pos = -1, int style = 0, int flags = 0, int data = 0)
        {
            if (cmd == null)
                throw new ArgumentNullException("cmd");
            var item = new UiCmdItem(this, cmd);
            Items.Insert(pos < 0 || pos > Items.Count ? Items.Count : pos, item);
            host.Changed();
            return item;
        }

        public IUIX_CmdItem InsertItem2(int cmdId, int pos = -1, int style = 0, int flags = 0, object data = null)
        {
            IUIX_Cmd cmd = host.Cmds.Find(cmdId);
            return cmd == null ? null : InsertItem(cmd, pos, style, flags, 0);
        }

        /// <summary>
        /// This stub adds nothing, where the editor inserts a separator at pos.
        /// </summary>
        public void InsertSeparator(int pos = -1) { }

        public IUIX_CmdItem FlatGetItem(int index) { return index >= 0 && index < Items.Count ? Items[index] : null; }

        public void Remove(UiCmdItem item)
        {
            Items.Remove(item);
            host.Changed();
        }

        public void Show() { Visible = true; host.Changed(); }
        public void Hide() { Visible = false; host.Changed(); }

        /// <summary>
        /// The recursive argument is ignored, so only this menu's own items are searched, never its
        /// submenus as in the editor.
        /// </summary>
        int IUIX_CmdMenu.FindFirstItemByCmdID(int id, bool recursive) { return Items.FindIndex(i => i.Cmd.ID == id); }

        int IUIX_CmdMenu.FindFirstItemByCmdName(string name, bool recursive)
        {
            int id = host.Str2ID(name, false);
            return id == 0 ? -1 : Items.FindIndex(i => i.Cmd.ID == id);
        }

        // A bar's sub-bars, a pane's lines and a line's bars.
        IUIX_CmdBar IUIX_CmdBar.this[int index] { get { return host.Bar(Name + "." + index); } }
        IUIX_CmdBar IUIX_CmdLine.this[int index] { get { return host.Bar(Name + "." + index); } }
        IUIX_CmdLine IUIX_CmdPane.this[int index] { get { return host.Bar(Name + "." + index); } }
    }
}
