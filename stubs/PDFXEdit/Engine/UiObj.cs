// Stand-in for a window object of the PDF-XChange editor (IUIX_Obj, IUIX_LayoutItem, IUIX_ScrollContainer,
// IUIX_Layout, IPXV_PaneView): a named pane that can be shown or hidden; its parent is the pane around it.
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class UiObj : IUIX_Obj, IUIX_LayoutItem, IUIX_ScrollContainer, IUIX_Layout, IPXV_PaneView
    {
        private readonly EditorHost host;
        public readonly string Name;
        private readonly UiObj parent;
        private bool hidden;

        public UiObj(EditorHost host, string name, UiObj parent)
        {
            this.host = host;
            Name = name;
            this.parent = parent;
        }

        public object Impl { get { return this; } }
        public IUIX_Obj Parent { get { return parent ?? host.Pane(Name + ".container"); } }
        public bool Hidden { get { return hidden; } }
        public void Show() { hidden = false; host.Changed(); }
        public void Hide(bool hide = true) { hidden = hide; host.Changed(); }
        public object CmdBar(object id) { return host.Bar(Name + ".bar." + id); }
        public IUIX_LayoutItem GetItem(object id) { return host.Pane(System.Convert.ToString(id)); }
        public IUIX_Obj Obj { get { return this; } }
    }
}
