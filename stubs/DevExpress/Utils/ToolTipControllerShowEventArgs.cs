// Stand-in for the DevExpress WinForms suite (not served by any registry): ToolTipControllerShowEventArgs.
using System;
using System.Drawing;

namespace DevExpress.Utils
{
    /// <summary>
    /// After BeforeShow, the stub controller reads back only ToolTip, so changes to the other
    /// properties, which DevExpress applies, alter nothing shown.
    /// </summary>
    public class ToolTipControllerShowEventArgs : EventArgs
    {
        public ToolTipControllerShowEventArgs() { }
        public ToolTipControllerShowEventArgs(System.Windows.Forms.Control control, object obj, string toolTip)
        { SelectedControl = control; SelectedObject = obj; ToolTip = toolTip; }
        public System.Windows.Forms.Control SelectedControl { get; set; }
        public object SelectedObject { get; set; }
        public string ToolTip { get; set; }
        public string Title { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public ToolTipType ToolTipType { get; set; }
        public ToolTipIconType IconType { get; set; }
        public ToolTipLocation ToolTipLocation { get; set; }
        public bool AllowHtmlText { get; set; }
        public DefaultBoolean AllowHtmlTextDefault { get; set; }
        public bool Rounded { get; set; }
        public bool ShowBeak { get; set; }
        public int AutoHide { get; set; }
    }
}
