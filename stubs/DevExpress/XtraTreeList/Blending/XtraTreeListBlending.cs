// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.Blending.XtraTreeListBlending, a component that
// blends a tree list's background (remembered; the tree keeps its own colours).
using System.ComponentModel;

namespace DevExpress.XtraTreeList.Blending
{
    public class XtraTreeListBlending : Component
    {
        public bool Enabled { get; set; } = true;
    }
}
