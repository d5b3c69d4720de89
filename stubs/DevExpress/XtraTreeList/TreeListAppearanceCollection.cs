// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.TreeListAppearanceCollection, the looks of a
// tree list's parts; the row look (colours, font) shows in the TreeView.
using System;
using DevExpress.Utils;

namespace DevExpress.XtraTreeList
{
    public class TreeListAppearanceCollection
    {
        internal TreeListAppearanceCollection(Action changed)
        {
            Row.Changed += delegate { changed(); };
            Empty.Changed += delegate { changed(); };
        }

        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject FocusedNode { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
    }
}
