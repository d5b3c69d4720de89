// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemLookUpEdit.
using System;
using System.Collections;
using System.Data;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemLookUpEdit : RepositoryItemLookUpEditBase
    {
        readonly LookUpColumnInfoCollection columns = new LookUpColumnInfoCollection();

        public RepositoryItemLookUpEdit()
        {
            columns.Changed = OnPropertiesChanged;
            NullText = "[EditValue is null]";
        }

        public override string EditorTypeName => "LookUpEdit";
        public LookUpColumnInfoCollection Columns => columns;
        /// <summary>The item itself (code written for editors reaches the settings through Properties).</summary>
        public RepositoryItemLookUpEdit Properties => this;
        public bool ShowHeader { get; set; } = true;
        public bool ShowFooter { get; set; } = true;
        public bool ShowLines { get; set; } = true;
        public int SortColumnIndex { get; set; }

        /// <summary>One column per field of the data source.</summary>
        public void PopulateColumns()
        {
            columns.Clear();
            var rows = Rows;
            System.ComponentModel.PropertyDescriptorCollection props = null;
            if (rows is System.ComponentModel.ITypedList tl) props = tl.GetItemProperties(null);
            else if (rows != null && rows.Count > 0) props = System.ComponentModel.TypeDescriptor.GetProperties(rows[0]);
            if (props == null) return;
            foreach (System.ComponentModel.PropertyDescriptor p in props) columns.Add(new LookUpColumnInfo(p.Name, p.DisplayName));
        }
    }
}
