// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.ViewRepositoryCollection, the views of a grid control.
using System.Collections;
using System.Collections.Generic;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class ViewRepositoryCollection : IEnumerable
    {
        private readonly List<BaseView> views = new List<BaseView>();
        private readonly GridControl grid;

        internal ViewRepositoryCollection(GridControl grid)
        {
            this.grid = grid;
        }

        public int Count
        {
            get { return views.Count; }
        }

        public BaseView this[int index]
        {
            get { return views[index]; }
        }

        public void Add(BaseView view)
        {
            if (view == null || views.Contains(view)) return;
            views.Add(view);
            view.SetGridControl(grid);
        }

        public void AddRange(BaseView[] items)
        {
            foreach (BaseView view in items) Add(view);
        }

        public IEnumerator GetEnumerator()
        {
            return views.GetEnumerator();
        }
    }
}
