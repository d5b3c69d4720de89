// Stands in for the DevExpress WinForms suite: DevExpress.XtraBars.PopupControlContainer, a panel of controls shown
// as a drop-down at a screen point.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public class PopupControlContainer : Panel, ISupportInitialize
    {
        private ToolStripDropDown dropDown;
        private Ribbon.RibbonControl ribbon;

        public BarManager Manager { get; set; }

        public Ribbon.RibbonControl Ribbon
        {
            get { return ribbon; }
            set
            {
                ribbon = value;
                if (value != null) Manager = value.Manager;
            }
        }

        // Opens the container at a point in screen coordinates.
        public void ShowPopup(Point point)
        {
            if (dropDown == null)
            {
                dropDown = new ToolStripDropDown { Padding = Padding.Empty };
                ToolStripControlHost host = new ToolStripControlHost(this) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false, Size = Size };
                dropDown.Items.Add(host);
            }
            Visible = true;
            dropDown.Show(point);
        }

        // Closes the container when it is open.
        public void HidePopup()
        {
            if (dropDown != null) dropDown.Close();
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

    }
}
