using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraRichEdit;

namespace dvDocViewer
{
    partial class dvDocViewer
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                ReleaseGDPImage();
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.barManager = new BarManager(this.components);
            this.barTools = new Bar(this.barManager, "Tools");
            this.btnPrint = new BarButtonItem(this.barManager, "Print");
            this.btnExportAs = new BarButtonItem(this.barManager, "Export As");
            this.btnEmail = new BarButtonItem(this.barManager, "Email as Attachment");
            this.btnSaveToDv = new BarButtonItem(this.barManager, "Save to Vault");
            this.btnCheckOut = new BarButtonItem(this.barManager, "Check Out");
            this.btnFullScreen = new BarButtonItem(this.barManager, "Full Screen");
            this.btnClose = new BarButtonItem(this.barManager, "Close");
            this.barDockControlTop = new BarDockControl();
            this.lblCaption = new Label();
            this.pnlView = new Panel();
            this.richEdit = new RichEditControl();
            this.pnlPages = new FlowLayoutPanel();
            this.lblNoPreview = new Label();
            this.barManager.BeginInit();
            this.pnlView.SuspendLayout();
            this.SuspendLayout();
            //
            // barManager, barTools
            //
            this.barManager.Form = this;
            this.barDockControlTop.CausesValidation = false;
            this.barDockControlTop.Dock = DockStyle.Top;
            this.barDockControlTop.Manager = this.barManager;
            this.barTools.DockStyle = BarDockStyle.Top;
            this.barTools.AddItems(new BarItem[] { this.btnPrint, this.btnExportAs, this.btnEmail, this.btnSaveToDv, this.btnCheckOut, this.btnFullScreen, this.btnClose });
            this.btnPrint.ItemClick += new ItemClickEventHandler(this.btnPrint_ItemClick);
            this.btnExportAs.ItemClick += new ItemClickEventHandler(this.btnExportAs_ItemClick);
            this.btnEmail.ItemClick += new ItemClickEventHandler(this.btnEmail_ItemClick);
            this.btnSaveToDv.ItemClick += new ItemClickEventHandler(this.btnSaveToDv_ItemClick);
            this.btnCheckOut.ItemClick += new ItemClickEventHandler(this.btnCheckOut_ItemClick);
            this.btnFullScreen.ItemClick += new ItemClickEventHandler(this.btnFullScreen_ItemClick);
            this.btnClose.ItemClick += new ItemClickEventHandler(this.btnClose_ItemClick);
            //
            // lblCaption
            //
            this.lblCaption.Dock = DockStyle.Top;
            this.lblCaption.Height = 24;
            this.lblCaption.TextAlign = ContentAlignment.MiddleLeft;
            this.lblCaption.Name = "lblCaption";
            //
            // richEdit
            //
            this.richEdit.Dock = DockStyle.Fill;
            this.richEdit.ReadOnly = true;
            this.richEdit.BackColor = SystemColors.Window;
            this.richEdit.Name = "richEdit";
            //
            // pnlPages
            //
            this.pnlPages.Dock = DockStyle.Fill;
            this.pnlPages.AutoScroll = true;
            this.pnlPages.FlowDirection = FlowDirection.TopDown;
            this.pnlPages.WrapContents = false;
            this.pnlPages.BackColor = SystemColors.AppWorkspace;
            this.pnlPages.Name = "pnlPages";
            //
            // lblNoPreview
            //
            this.lblNoPreview.Dock = DockStyle.Fill;
            this.lblNoPreview.TextAlign = ContentAlignment.MiddleCenter;
            this.lblNoPreview.Name = "lblNoPreview";
            //
            // pnlView
            //
            this.pnlView.Dock = DockStyle.Fill;
            this.pnlView.Controls.Add(this.richEdit);
            this.pnlView.Controls.Add(this.pnlPages);
            this.pnlView.Controls.Add(this.lblNoPreview);
            this.pnlView.Name = "pnlView";
            //
            // dvDocViewer
            //
            this.Controls.Add(this.pnlView);
            this.Controls.Add(this.lblCaption);
            this.Controls.Add(this.barDockControlTop);
            this.Name = "dvDocViewer";
            this.Size = new Size(400, 500);
            this.pnlView.ResumeLayout(false);
            this.barManager.EndInit();
            this.ResumeLayout(false);
        }

        private BarManager barManager;
        private Bar barTools;
        private BarDockControl barDockControlTop;
        private BarButtonItem btnPrint;
        private BarButtonItem btnExportAs;
        private BarButtonItem btnEmail;
        private BarButtonItem btnSaveToDv;
        private BarButtonItem btnCheckOut;
        private BarButtonItem btnFullScreen;
        private BarButtonItem btnClose;
        private Label lblCaption;
        private Panel pnlView;
        private RichEditControl richEdit;
        private FlowLayoutPanel pnlPages;
        private Label lblNoPreview;
    }
}
