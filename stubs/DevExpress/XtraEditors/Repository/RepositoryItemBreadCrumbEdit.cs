// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemBreadCrumbEdit.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemBreadCrumbEdit : RepositoryItemButtonEdit
    {
        BreadCrumbNode selectedNode;

        public event BreadCrumbSelectedNodeChangedEventHandler SelectedNodeChanged;

        public override string EditorTypeName => "BreadCrumbEdit";
        /// <summary>The root nodes.</summary>
        public BreadCrumbNodeCollection Nodes { get; } = new BreadCrumbNodeCollection(null);

        /// <summary>The node whose path is shown; a change raises SelectedNodeChanged.</summary>
        public BreadCrumbNode SelectedNode
        {
            get => selectedNode;
            set
            {
                if (selectedNode == value) return;
                var old = selectedNode;
                selectedNode = value;
                OnPropertiesChanged();
                if (!EventsLocked) SelectedNodeChanged?.Invoke((object)OwnerEdit ?? this, new BreadCrumbSelectedNodeChangedEventArgs(old, value));
            }
        }

        protected internal override DevExpress.XtraEditors.Controls.EditorButton CreateDefaultButton() => null;
    }
}
