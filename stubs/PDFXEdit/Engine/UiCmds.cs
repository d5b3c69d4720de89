// Stand-in for the PDF-XChange editor's command list (IUIX_Cmds, IUIX_CmdManager).
using System;
using System.Collections.Generic;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiCmds : IUIX_Cmds, IUIX_CmdManager
    {
        private readonly EditorHost host;
        private readonly Dictionary<int, UiCmd> cmds = new Dictionary<int, UiCmd>();

        public UiCmds(EditorHost host) { this.host = host; }

        public UiCmd Add(int id, IUIX_CmdHandler handler)
        {
            var cmd = new UiCmd(host, id, handler);
            cmds[id] = cmd;
            return cmd;
        }

        /// <summary>The command with this id or name; null when there is none.</summary>
        public IUIX_Cmd Find(object idOrName)
        {
            int id = idOrName is string ? host.Str2ID((string)idOrName, false) : Convert.ToInt32(idOrName);
            UiCmd cmd;
            return cmds.TryGetValue(id, out cmd) ? cmd : null;
        }

        /// <summary>
        /// The type argument is ignored in this stub, so every new command is the same plain kind.
        /// </summary>
        public IUIX_Cmd AddNew2(int id, UIX_CmdTypes type, IUIX_CmdHandler handler)
        {
            return cmds.ContainsKey(id) ? null : Add(id, handler);
        }

        public IUIX_Cmds Cmds { get { return this; } }
        public void LockAllPanesUpdates() { host.LockCount++; }

        public void UnlockAllPanesUpdates()
        {
            if (host.LockCount > 0) host.LockCount--;
            host.Changed();
        }
    }
}
