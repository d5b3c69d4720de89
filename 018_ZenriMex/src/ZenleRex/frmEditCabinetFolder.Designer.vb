Imports ZenriMex
Namespace Global.ZenleRex
Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents cmdOwn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOwn As System.Windows.Forms.Label
    Friend WithEvents lblline3 As System.Windows.Forms.Label
    Friend WithEvents lblline2 As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblCkOut As System.Windows.Forms.Label
    Friend WithEvents lblChOut As System.Windows.Forms.Label
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents lblFileFol As System.Windows.Forms.Label
    Friend WithEvents lblbyte As System.Windows.Forms.Label
    Friend WithEvents lblCrt As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblContain As System.Windows.Forms.Label
    Friend WithEvents lblCreate As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblline1 As System.Windows.Forms.Label
    Friend WithEvents pictFolfil As System.Windows.Forms.PictureBox
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents ilbxUser As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents ilbxGroup As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents chkSecSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkAuditSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents cmbProfile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pbxFolder As System.Windows.Forms.PictureBox
    Friend WithEvents imgIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents hkLinkTo As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblAssign As System.Windows.Forms.Label
    Friend WithEvents lblAuditEvents As System.Windows.Forms.Label
    Friend WithEvents imgDIcon As DevExpress.Utils.ImageCollection
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents imglist As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlAuditSetting As DevExpress.XtraEditors.PanelControl

End Class
End Namespace
