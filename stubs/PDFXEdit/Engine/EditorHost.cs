// Stand-in for the PDF-XChange editor's running instance behind the AxPXV_Control: the open document (its bytes,
// file and password), the ids of names (Str2ID), the command model and the windows the client customises.
using System;
using System.Collections.Generic;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class EditorHost
    {
        private readonly Dictionary<string, int> ids = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<int, string> names = new Dictionary<int, string>();
        public readonly UiCmds Cmds;
        public readonly UiInst Ui;
        public readonly Dictionary<string, UiCmdBar> Bars = new Dictionary<string, UiCmdBar>(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, UiObj> Panes = new Dictionary<string, UiObj>(StringComparer.OrdinalIgnoreCase);
        public PxvDocument Document;
        public int LockCount;
        /// <summary>Raised when the command bars change (the control redraws its toolbar).</summary>
        public event Action BarsChanged;
        /// <summary>Raised for an editor event id; true when the client handled it.</summary>
        public Func<int, bool> RaiseEvent;
        /// <summary>Runs one of the editor's own commands (save, save as ...).</summary>
        public Action<string> RunBuiltIn;
        /// <summary>Shows the document again (an operation changed its pages).</summary>
        public Action DocumentChanged;

        public EditorHost()
        {
            Cmds = new UiCmds(this);
            Ui = new UiInst(this);
            // The editor's own commands on its file bar.
            // The operations this editor runs (see Operation) are known by name, as the editor's own are.
            foreach (string operation in new[] { "op.document.optimize", "op.annots.addNew", "op.document.OCRPages2" })
                Str2ID(operation, true);
            UiCmdBar file = Bar("cmdbar.file");
            foreach (string builtIn in new[] { "cmd.save", "cmd.Save_As" })
            {
                UiCmd cmd = Cmds.Add(Str2ID(builtIn, true), null);
                cmd.Title = builtIn == "cmd.save" ? "Save" : "Save As";
                file.InsertItem(cmd);
            }
            // Save As as a drop-down, which the client puts on a bar with its own menu under it.
            Cmds.Add(Str2ID("cmd.Save_As_Editor", true), null).Title = "Save As";
        }

        public int Str2ID(string name, bool create)
        {
            int id;
            if (ids.TryGetValue(name, out id))
                return id;
            if (!create)
                return 0;
            id = 30000 + ids.Count;
            ids[name] = id;
            names[id] = name;
            return id;
        }

        public string NameOf(int id)
        {
            string name;
            return names.TryGetValue(id, out name) ? name : null;
        }

        /// <summary>A command bar by its name or by its id (Str2ID of the name): both give the same bar.</summary>
        public UiCmdBar Bar(object key)
        {
            string name = key is int ? NameOf((int)key) ?? Convert.ToString(key) : Convert.ToString(key);
            UiCmdBar bar;
            if (!Bars.TryGetValue(name, out bar))
                Bars[name] = bar = new UiCmdBar(this, name);
            return bar;
        }

        public UiObj Pane(string name)
        {
            UiObj pane;
            if (!Panes.TryGetValue(name, out pane))
                Panes[name] = pane = new UiObj(this, name, null);
            return pane;
        }

        public void Changed()
        {
            if (LockCount == 0 && BarsChanged != null)
                BarsChanged();
        }
    }
}
