// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraRichEdit.UI.RichEditBarController.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraBars;

namespace DevExpress.XtraRichEdit.UI
{
    /// <summary>Ties rich-edit bar items to the editor they work on.</summary>
    public class RichEditBarController : Component, ISupportInitialize
    {
        private RichEditControl control;

        public RichEditBarController()
        {
            BarItems = new RichEditBarItemCollection(this);
        }

        public RichEditBarController(IContainer container) : this()
        {
            container?.Add(this);
        }

        public RichEditBarItemCollection BarItems { get; }

        public RichEditControl Control
        {
            get { return control; }
            set
            {
                control = value;
                foreach (IRichEditItem item in BarItems.OfType<IRichEditItem>()) item.RichEditControl = value;
            }
        }

        // The designer's initialization (a form's InitializeComponent) brackets the controller's settings.
        public void BeginInit()
        {
        }

        // The items added while initializing work on the editor too.
        public void EndInit()
        {
            Control = control;
        }
    }
}
