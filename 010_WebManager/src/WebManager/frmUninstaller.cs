/*
 * Dialog that shows an explanatory label and a two-item radio group loaded from resources, and
 * takes its title from DVCommon.ModMain.strDVTitleWeb on load. OK returns DialogResult.OK, and the
 * choice stays in rgUnistall.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace WebManager
{
    public class frmUninstaller : DevExpress.XtraEditors.XtraForm
    {
        private System.ComponentModel.IContainer components;
        internal DevExpress.XtraEditors.LabelControl LabelControl1;
        internal DevExpress.XtraEditors.SimpleButton btnOk;
        internal DevExpress.XtraEditors.PanelControl PanelControl1;
        /// <summary>
        /// Internal, so code in the same assembly can read the chosen item after the dialog
        /// returns.
        /// </summary>
        internal DevExpress.XtraEditors.RadioGroup rgUnistall;
        internal System.Windows.Forms.Timer tmrFalsh;

        public frmUninstaller()
        {
            InitializeComponent();
        }

        private void frmUninstaller_Load(object sender, EventArgs e)
        {
            this.Text = DVCommon.ModMain.strDVTitleWeb;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            // On a form shown with ShowDialog, setting DialogResult closes it and hands this value
            // to the caller.
            this.DialogResult = DialogResult.OK;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmUninstaller));
            this.LabelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.btnOk = new DevExpress.XtraEditors.SimpleButton();
            this.PanelControl1 = new DevExpress.XtraEditors.PanelControl();
            this.rgUnistall = new DevExpress.XtraEditors.RadioGroup();
            this.tmrFalsh = new System.Windows.Forms.Timer(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.PanelControl1)).BeginInit();
            this.PanelControl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.rgUnistall.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // LabelControl1
            // 
            this.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top;
            this.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            resources.ApplyResources(this.LabelControl1, "LabelControl1");
            this.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.LabelControl1.Name = "LabelControl1";
            // 
            // btnOk
            // 
            resources.ApplyResources(this.btnOk, "btnOk");
            this.btnOk.Name = "btnOk";
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // PanelControl1
            // 
            this.PanelControl1.Controls.Add(this.LabelControl1);
            this.PanelControl1.Controls.Add(this.rgUnistall);
            resources.ApplyResources(this.PanelControl1, "PanelControl1");
            this.PanelControl1.Name = "PanelControl1";
            // 
            // rgUnistall
            // 
            resources.ApplyResources(this.rgUnistall, "rgUnistall");
            this.rgUnistall.Name = "rgUnistall";
            this.rgUnistall.Properties.Appearance.BackColor = ((System.Drawing.Color)(resources.GetObject("rgUnistall.Properties.Appearance.BackColor")));
            this.rgUnistall.Properties.Appearance.Options.UseBackColor = true;
            this.rgUnistall.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rgUnistall.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgUnistall.Properties.Items"), resources.GetString("rgUnistall.Properties.Items1")),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgUnistall.Properties.Items2"), resources.GetString("rgUnistall.Properties.Items3"))});
            // 
            // tmrFalsh
            // 
            this.tmrFalsh.Interval = 1000;
            // 
            // frmUninstaller
            // 
            this.AcceptButton = this.btnOk;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.PanelControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmUninstaller";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmUninstaller_Load);
            ((System.ComponentModel.ISupportInitialize)(this.PanelControl1)).EndInit();
            this.PanelControl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.rgUnistall.Properties)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
