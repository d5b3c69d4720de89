// Stand-in for Microsoft.Office.Tools.SmartTagCollection: an add-in's smart tags (none here).
using System.ComponentModel;

namespace Microsoft.Office.Tools
{
    public class SmartTagCollection : Component, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }
}
