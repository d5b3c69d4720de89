// Stand-in for the DevExpress WinForms suite (not served by any registry): MemoEdit.
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A multi-line text editor (a real multi-line TextBox).</summary>
    public class MemoEdit : TextEdit
    {
        public MemoEdit() { }

        protected override Control CreateInner() => new TextBoxMaskBox { Multiline = true, AutoSize = false, ScrollBars = ScrollBars.Vertical, AcceptsReturn = true };
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        public override string EditorTypeName => "MemoEdit";
        protected override System.Drawing.Size DefaultSize => new System.Drawing.Size(100, 96);

        public override DevExpress.XtraEditors.ViewInfo.BaseEditViewInfo GetViewInfo() => new DevExpress.XtraEditors.ViewInfo.MemoEditViewInfo(this);

        public string[] Lines
        {
            get => ((TextBox)InnerControl).Lines;
            set => EditValue = value == null ? "" : string.Join(System.Environment.NewLine, value);
        }

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (InnerControl is TextBox tb && Properties is RepositoryItemMemoEdit p)
            {
                tb.ScrollBars = p.ScrollBars;
                tb.WordWrap = p.WordWrap;
                tb.AcceptsReturn = p.AcceptsReturn;
                tb.AcceptsTab = p.AcceptsTab;
            }
        }
    }
}
