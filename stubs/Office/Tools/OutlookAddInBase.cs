// Stand-in for Microsoft.Office.Tools.Outlook.OutlookAddInBase: the base of an Outlook add-in.
using System;

namespace Microsoft.Office.Tools.Outlook
{
    public class OutlookAddInBase : AddInBase
    {
        public OutlookAddInBase(Factory factory, IServiceProvider serviceProvider, string primaryCookie, string identifier)
            : base(factory, serviceProvider, primaryCookie, identifier) { }
    }
}
