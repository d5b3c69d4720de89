// Stand-in for the PDF-XChange editor ActiveX's WinForms wrapper AxPDFXEdit.AxPXV_Control: the editor as a host
// program's control. It opens a PDF from a path or a stream, shows the current page (PDFium) with the page count,
// pages through, shows the editor's command bars as a toolbar (the client's own commands call its handler with
// notification 1, "run"), and saves: "Save" raises e.document.beforeSave (the client may handle it and save
// itself), otherwise writes the document to its file, then raises e.document.afterSave; closing raises
// e.document.beforeClose. Events are raised only for the ids the client listens to (EnableEventListening2).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using PDFXEdit;
using PDFXEditStandIn;

namespace AxPDFXEdit
{
    public class AxPXV_Control : UserControl, System.ComponentModel.ISupportInitialize
    {
        private readonly EditorHost host = new EditorHost();
        private readonly PxvInst inst;
        private readonly HashSet<int> listening = new HashSet<int>();
        private readonly ToolStrip tools = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
        private readonly StatusStrip status = new StatusStrip();
        private readonly ToolStripStatusLabel pageLabel = new ToolStripStatusLabel();
        private readonly Panel view = new Panel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = Color.DimGray };
        private readonly PictureBox picture = new PictureBox { SizeMode = PictureBoxSizeMode.Zoom };
        private int page = 1;
        private int zoom = 100;

        public event _IPXV_ControlEvents_OnEventEventHandler OnEvent;

        public AxPXV_Control()
        {
            inst = new PxvInst(host);
            host.BarsChanged += BuildToolbar;
            host.RunBuiltIn = RunBuiltIn;
            host.DocumentChanged = () => ShowPage(page);
            view.Controls.Add(picture);
            var previous = new ToolStripButton("<", null, (s, e) => ShowPage(page - 1));
            var next = new ToolStripButton(">", null, (s, e) => ShowPage(page + 1));
            status.Items.AddRange(new ToolStripItem[] { previous, pageLabel, next });
            Controls.Add(view);
            Controls.Add(tools);
            Controls.Add(status);
            tools.Dock = DockStyle.Top;
            status.Dock = DockStyle.Bottom;
            BuildToolbar();
            ShowPage(1);
        }

        // A form's designer brackets the ActiveX's setup (BeginInit ... EndInit); nothing waits for it here.
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The ActiveX's saved state from the form's resources (nothing in it is needed here).</summary>
        public AxHost.State OcxState { get; set; }

        public IPXV_Inst Inst { get { return inst; } }
        public IPXV_Document Doc { get { return host.Document; } }
        public bool HasDoc { get { return host.Document != null; } }
        public int PagesLayoutMode { get; set; }

        public void EnableEventListening2(int eventId, bool enable)
        {
            if (enable) listening.Add(eventId); else listening.Remove(eventId);
        }

        /// <summary>Raises an editor event the client listens to; true when it handled it.</summary>
        private bool Raise(string name)
        {
            int id = host.Str2ID(name, false);
            if (id == 0 || !listening.Contains(id) || OnEvent == null)
                return false;
            var e = new PxvEvent();
            OnEvent(this, new _IPXV_ControlEvents_OnEventEvent(id, e));
            return e.Handled;
        }

        // ---- documents ----

        public void OpenDocFromPath(string path)
        {
            Open(File.ReadAllBytes(path), path);
        }

        /// <summary>Opens the PDF read from a stream (an IStreamWrapper or a .NET stream), from its start.</summary>
        public void OpenDocFrom(object source)
        {
            Stream stream = source is IStreamWrapper ? ((IStreamWrapper)source).Stream : source as Stream;
            if (stream == null)
                throw new ArgumentException("Not a stream.");
            if (stream.CanSeek)
                stream.Position = 0;
            var copy = new MemoryStream();
            stream.CopyTo(copy);
            Open(copy.ToArray(), null);
        }

        private void Open(byte[] data, string path)
        {
            if (host.Document != null)
                CloseDocument(false);
            var core = new PxcDocument(data);
            PdfRender.PageCount(data, null);
            var document = new PxvDocument(host, core, path);
            document.SaveRequested = Save;
            document.CloseRequested = () => CloseDocument(true);
            host.Document = document;
            ShowPage(1);
        }

        private void Save(object target)
        {
            PxvDocument document = host.Document;
            if (document == null)
                return;
            if (target == null && Raise("e.document.beforeSave"))
                return;
            document.Write(target);
            Raise("e.document.afterSave");
        }

        private void CloseDocument(bool ask)
        {
            if (ask)
                Raise("e.document.beforeClose");
            host.Document = null;
            ShowPage(1);
        }

        private void RunBuiltIn(string name)
        {
            PxvDocument document = host.Document;
            if (document == null)
                return;
            switch (name)
            {
                case "cmd.save":
                    Save(null);
                    break;
                case "cmd.Save_As":
                case "cmd.Save_As_Editor":
                    using (var dialog = new SaveFileDialog { Filter = "PDF Documents (*.pdf)|*.pdf", FileName = Path.GetFileName(document.Path ?? "") })
                        if (dialog.ShowDialog(this) == DialogResult.OK)
                        {
                            document.Write(dialog.FileName);
                            document.Path = dialog.FileName;
                        }
                    break;
            }
        }

        // ---- showing ----

        private void ShowPage(int number)
        {
            PxvDocument document = host.Document;
            Image old = picture.Image;
            if (document == null)
            {
                picture.Image = null;
                pageLabel.Text = "No document";
            }
            else
            {
                int count = PdfRender.PageCount(document.Core.Data, document.Core.Password);
                page = Math.Max(1, Math.Min(count, number));
                picture.Image = PdfRender.Page(document.Core.Data, document.Core.Password, page - 1, 96);
                pageLabel.Text = "Page " + page + " of " + count;
            }
            if (old != null)
                old.Dispose();
            LayoutPicture();
        }

        private void LayoutPicture()
        {
            Size size = picture.Image == null ? Size.Empty : new Size(picture.Image.Width * zoom / 100, picture.Image.Height * zoom / 100);
            picture.Size = size;
            picture.Location = new Point(Math.Max(0, (view.ClientSize.Width - size.Width) / 2), 0);
        }

        /// <summary>Zoom in percent (the other arguments are the editor's zoom mode and view, unused here).</summary>
        public void SetZoom(double level, int mode = 0, int view = 0)
        {
            zoom = Math.Max(5, (int)level);
            LayoutPicture();
        }

        private readonly Dictionary<int, bool> paneShown = new Dictionary<int, bool>();

        public void ShowPane(int paneId) { paneShown[paneId] = true; }
        public void ShowPane2(int paneId, bool show) { paneShown[paneId] = show; }

        public UIX_CmdItemVisibility GetPaneVisibility(string name)
        {
            int id = host.Str2ID(name, false);
            bool shown;
            if (id == 0 || !paneShown.TryGetValue(id, out shown))
                return UIX_CmdItemVisibility.uixItemVisibilityDefault;
            return shown ? UIX_CmdItemVisibility.uixItemVisibilityVisible : UIX_CmdItemVisibility.uixItemVisibilityHidden;
        }

        /// <summary>
        /// Every visible bar's items as buttons (an item with a menu under it as a split button with the menu's items): the
        /// editor's own commands run here, the client's call its handler.
        /// </summary>
        private void BuildToolbar()
        {
            tools.Items.Clear();
            foreach (UiCmdBar bar in host.Bars.Values)
            {
                if (!bar.Visible || bar.Items.Count == 0)
                    continue;
                if (tools.Items.Count > 0)
                    tools.Items.Add(new ToolStripSeparator());
                foreach (UiCmdItem item in bar.Items)
                {
                    ToolStripItem button = Entry(item, item.SubMenu is UiCmdBar ? (ToolStripItem)new ToolStripSplitButton() : new ToolStripButton());
                    if (button == null)
                        continue;
                    if (button is ToolStripSplitButton)
                        foreach (UiCmdItem sub in ((UiCmdBar)item.SubMenu).Items)
                        {
                            ToolStripItem entry = Entry(sub, new ToolStripMenuItem());
                            if (entry != null)
                                ((ToolStripSplitButton)button).DropDownItems.Add(entry);
                        }
                    tools.Items.Add(button);
                }
            }
        }

        /// <summary>The entry given, showing the item's command and running it when clicked; null for a hidden command.</summary>
        private ToolStripItem Entry(UiCmdItem item, ToolStripItem entry)
        {
            var cmd = (UiCmd)item.Cmd;
            if (cmd.Hidden)
                return null;
            entry.Text = cmd.Title ?? cmd.Name;
            entry.ToolTipText = cmd.Tip;
            entry.Enabled = !cmd.Offline;
            if (cmd.Icon is UiIcon)
                entry.Image = ((UiIcon)cmd.Icon).Image;
            EventHandler run = (s, e) =>
            {
                if (cmd.Handler != null)
                    cmd.Handler.OnNotify(1, cmd, item, null, 0);
                else
                    RunBuiltIn(cmd.Name);
            };
            if (entry is ToolStripSplitButton)
                ((ToolStripSplitButton)entry).ButtonClick += run;
            else
                entry.Click += run;
            return entry;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            LayoutPicture();
        }
    }
}
