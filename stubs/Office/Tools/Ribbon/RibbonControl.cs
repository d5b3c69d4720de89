// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonControl: what a ribbon's tabs, groups and
// controls share (name, label, state, layout calls of the designer code).
using System.ComponentModel;

namespace Microsoft.Office.Tools.Ribbon
{
    public class RibbonControl : Component
    {
        public string Name { get; set; } = "";
        public string Label { get; set; } = "";
        public string ScreenTip { get; set; } = "";
        public string SuperTip { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public object Tag { get; set; }

        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { }
        public void PerformLayout() { }
    }
}
