// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Columns.TreeListColumn, a column of a tree list:
// the field its values come from, its caption, visibility and order. The tree shows the visible columns' texts in
// each node, in visible order.
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn : ColumnHeader
    {
        private readonly TreeListOptionsColumn optionsColumn = new TreeListOptionsColumn();
        private readonly AppearanceObject appearanceCell = new AppearanceObject();
        private readonly AppearanceObject appearanceHeader = new AppearanceObject();
        private readonly FormatInfo format = new FormatInfo();
        private string fieldName = string.Empty;
        private string caption;
        private int visibleIndex = -1;

        public TreeList TreeList { get; internal set; }

        public string FieldName
        {
            get { return fieldName; }
            set
            {
                fieldName = value ?? string.Empty;
                Changed();
            }
        }

        public string Caption
        {
            get { return caption ?? string.Empty; }
            set
            {
                caption = value;
                Text = GetCaption();
            }
        }

        internal string GetCaption()
        {
            return string.IsNullOrEmpty(caption) ? fieldName : caption;
        }

        public bool Visible
        {
            get { return visibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                VisibleIndex = value ? int.MaxValue : -1;
            }
        }

        public int VisibleIndex
        {
            get { return visibleIndex; }
            set
            {
                if (TreeList != null) TreeList.Columns.SetVisibleIndex(this, value);
                else visibleIndex = value < 0 ? -1 : value;
            }
        }

        internal void SetVisibleIndexCore(int index)
        {
            visibleIndex = index;
        }

        public RepositoryItem ColumnEdit { get; set; }

        public TreeListOptionsColumn OptionsColumn
        {
            get { return optionsColumn; }
        }

        public AppearanceObject AppearanceCell
        {
            get { return appearanceCell; }
        }

        public AppearanceObject AppearanceHeader
        {
            get { return appearanceHeader; }
        }

        public FormatInfo Format
        {
            get { return format; }
        }

        public SortOrder SortOrder { get; set; }

        // Nodes show their columns' texts in one line, so a column has no width of its own to fit.
        public void BestFit()
        {
        }

        // The text a value shows as in this column.
        internal string DisplayTextOf(object value)
        {
            if (ColumnEdit != null) return ColumnEdit.GetDisplayText(value) ?? string.Empty;
            return format.GetDisplayText(value) ?? string.Empty;
        }

        private void Changed()
        {
            Text = GetCaption();
            if (TreeList != null) TreeList.OnColumnsChanged();
        }

        public override string ToString()
        {
            return GetCaption();
        }
    }
}
