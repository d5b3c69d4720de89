// Stands in for the DevExpress WinForms suite: DevExpress.XtraTreeList.ViewInfo.IndentInfo, the indent elements drawn
// before a row (one entry per level).
using System.Collections;

namespace DevExpress.XtraTreeList.ViewInfo
{
    public class IndentInfo
    {
        private readonly ArrayList indentItems = new ArrayList();

        public ArrayList IndentItems
        {
            get { return indentItems; }
        }
    }
}
