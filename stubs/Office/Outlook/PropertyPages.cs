// Stand-in for Microsoft.Office.Interop.Outlook.PropertyPages: the pages add-ins add to Outlook's
// Options dialog while it opens (OptionsPagesAdd); each page is a control shown on a tab of its title.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Outlook
{
    public class PropertyPages
    {
        internal readonly List<KeyValuePair<Control, string>> Pages = new List<KeyValuePair<Control, string>>();

        public void Add(object Page, string Title) => Pages.Add(new KeyValuePair<Control, string>((Control)Page, Title));
    }
}
