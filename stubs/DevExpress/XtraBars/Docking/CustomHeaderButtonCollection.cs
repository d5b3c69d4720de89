// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking.CustomHeaderButtonCollection.
using System.Collections.Generic;
using DevExpress.XtraBars.Docking2010;

namespace DevExpress.XtraBars.Docking
{
    public class CustomHeaderButtonCollection
    {
        private readonly List<IButton> buttons;

        internal CustomHeaderButtonCollection(List<IButton> buttons)
        {
            this.buttons = buttons;
        }

        public int Count
        {
            get { return buttons.Count; }
        }

        public IButton this[int index]
        {
            get { return buttons[index]; }
        }

        public void AddRange(IButton[] items)
        {
            buttons.AddRange(items);
        }
    }
}
