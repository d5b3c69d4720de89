// Stand-in for a document open in the PDF-XChange editor (IPXV_Document with its view, panes and page layout):
// its core document, whether it changed, saving and closing through the control.
using System;
using System.IO;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class PxvDocument : IPXV_Document, IPXV_DocView, IPXV_DocActiveView, IPXV_PagesView, IPXV_PagesLayoutManager
    {
        private readonly EditorHost host;
        public readonly PxcDocument Core;
        public string Path;
        /// <summary>Asks the control to save (raising the save events) or close.</summary>
        public Action<object> SaveRequested;
        public Action CloseRequested;

        public PxvDocument(EditorHost host, PxcDocument core, string path)
        {
            this.host = host;
            Core = core;
            Path = path;
        }

        public IPXC_Document CoreDoc { get { return Core; } }
        public bool Modified { get { return Core.Modified; } }
        public IPXV_DocActiveView ActiveView { get { return this; } }
        public IPXV_Document Doc { get { return this; } }
        public IPXV_PagesView PagesView { get { return this; } }
        public IPXV_PaneView PageThumbsView { get { return host.Pane("pageThumbnailsView"); } }
        public IPXV_PaneView SignaturesView { get { return host.Pane("signaturesView"); } }
        public IPXV_PaneView AttachmentsView { get { return host.Pane("attachmentsView"); } }
        public IPXV_PaneView BookmarksView { get { return host.Pane("bookmarksView"); } }
        public IPXV_PaneView NamedDestsView { get { return host.Pane("namedDestsView"); } }
        public IUIX_Obj Obj { get { return host.Pane("pagesView"); } }
        public IPXV_PagesLayoutManager Layout { get { return this; } }
        public int LayoutMode { get; set; }
        public PXV_ZoomMode ZoomMode { get; set; }

        /// <summary>Saves to target (a stream, an editor file name or a path), or to the document's own file.</summary>
        public void Save(object target = null, int flags = 0, object a = null, object b = null, object c = null, object d = null, object e = null, int f = 0)
        {
            if (SaveRequested != null)
                SaveRequested(target);
            else
                Write(target);
        }

        public void Write(object target)
        {
            if (target == null)
            {
                if (string.IsNullOrEmpty(Path))
                    throw new InvalidOperationException("The document has no file to save to.");
                Core.WriteTo(Path);
            }
            else
                Core.WriteTo(target);
        }

        public void Close(int flags = 0)
        {
            if (CloseRequested != null)
                CloseRequested();
        }
    }
}
