// Stand-in for the DevExpress WinForms suite (not served by any registry): BreadCrumbEdit.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Shows the path to the selected node as a row of links (real LinkLabels); clicking one selects that node.</summary>
    public class BreadCrumbEdit : ButtonEdit
    {
        public BreadCrumbEdit() { }

        /// <summary>
        /// The path is a row of WinForms LinkLabels in a FlowLayoutPanel in this stub, whereas
        /// DevExpress draws the breadcrumb path itself.
        /// </summary>
        protected override Control CreateInner() => new FlowLayoutPanel { WrapContents = false, AutoScroll = false, Padding = new Padding(1, 2, 1, 0) };
        FlowLayoutPanel Path => (FlowLayoutPanel)InnerControl;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemBreadCrumbEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemBreadCrumbEdit Properties => (RepositoryItemBreadCrumbEdit)base.Properties;
        public override string EditorTypeName => "BreadCrumbEdit";

        public event BreadCrumbSelectedNodeChangedEventHandler SelectedNodeChanged { add => Properties.SelectedNodeChanged += value; remove => Properties.SelectedNodeChanged -= value; }

        public BreadCrumbNode SelectedNode { get => Properties.SelectedNode; set => Properties.SelectedNode = value; }

        protected override void OnInnerTextChanged() { }
        /// <summary>
        /// Assigned Text is ignored here and the text only follows SelectedNode, whereas the
        /// DevExpress BreadCrumbEdit lets a path be typed in.
        /// </summary>
        public override string Text { get => DisplayText; set { } }

        public override string DisplayText
        {
            get
            {
                var parts = new List<string>();
                for (var n = SelectedNode; n != null; n = n.ParentNode) parts.Insert(0, n.Caption);
                return string.Join(" > ", parts);
            }
        }

        protected override void UpdateInnerControl()
        {
            if (!(InnerControl is FlowLayoutPanel p)) return;
            p.SuspendLayout();
            while (p.Controls.Count > 0) { var c = p.Controls[0]; p.Controls.RemoveAt(0); c.Dispose(); }
            var path = new List<BreadCrumbNode>();
            for (var n = SelectedNode; n != null; n = n.ParentNode) path.Insert(0, n);
            for (int i = 0; i < path.Count; i++)
            {
                if (i > 0) p.Controls.Add(new Label { Text = ">", AutoSize = true, Margin = new Padding(0) });
                var link = new LinkLabel { Text = path[i].Caption, AutoSize = true, Tag = path[i], Margin = new Padding(0), LinkBehavior = LinkBehavior.HoverUnderline };
                link.LinkClicked += (s, e) => SelectedNode = (BreadCrumbNode)((LinkLabel)s).Tag;
                p.Controls.Add(link);
            }
            p.ResumeLayout();
        }

        protected internal override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            RefreshInner();
        }
    }
}
