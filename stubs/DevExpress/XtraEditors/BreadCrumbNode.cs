// Stand-in for the DevExpress WinForms suite (not served by any registry): BreadCrumbNode.
namespace DevExpress.XtraEditors
{
    /// <summary>A node of a breadcrumb editor's path.</summary>
    public class BreadCrumbNode
    {
        public BreadCrumbNode() { ChildNodes = new BreadCrumbNodeCollection(this); }
        public BreadCrumbNode(string caption) : this() { Caption = caption; }
        public BreadCrumbNode(string caption, object value) : this(caption) { Value = value; }
        public string Caption { get; set; } = "";
        public object Value { get; set; }
        public object Tag { get; set; }
        public bool PopulateOnDemand { get; set; }
        public BreadCrumbNodeCollection ChildNodes { get; }
        public BreadCrumbNode ParentNode { get; internal set; }
        public override string ToString() => Caption;
    }
}
