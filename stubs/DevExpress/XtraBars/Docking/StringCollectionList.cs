// Part of the stand-in for the DevExpress WinForms suite (XtraBars.Docking): the list of control type names a dock
// manager keeps at the form's edges.
using System;
using System.Collections.Generic;

namespace DevExpress.XtraBars.Docking
{
    public class StringCollectionList
    {
        private readonly List<string> names;
        private readonly Action changed;

        internal StringCollectionList(List<string> names, Action changed)
        {
            this.names = names;
            this.changed = changed;
        }

        public void AddRange(string[] items)
        {
            names.AddRange(items);
            changed();
        }
    }
}
