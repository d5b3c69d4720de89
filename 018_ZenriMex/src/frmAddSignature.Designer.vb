<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSignature
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddSignature))
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.chkDefSign = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lblname = New DevExpress.XtraEditors.LabelControl()
        Me.chkname = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCustomText = New DevExpress.XtraEditors.TextEdit()
        Me.lbltime = New DevExpress.XtraEditors.LabelControl()
        Me.cmbTime = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbDate = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCompNm = New DevExpress.XtraEditors.TextEdit()
        Me.txtContactInfo = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lbldate = New DevExpress.XtraEditors.LabelControl()
        Me.txtSignName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.picviewer = New DevExpress.XtraEditors.PictureEdit()
        Me.pnltext = New DevExpress.XtraEditors.PanelControl()
        Me.btnbigfont = New DevExpress.XtraEditors.SimpleButton()
        Me.btnsmallfont = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrevStyle = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.btnNextStyle = New DevExpress.XtraEditors.SimpleButton()
        Me.lblStyle = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.pnlImage = New DevExpress.XtraEditors.PanelControl()
        Me.btnupload = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClearViewer = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.rgdSign = New DevExpress.XtraEditors.RadioGroup()
        Me.txtDesignation = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.chkDefSign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustomText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCompNm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContactInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSignName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.picviewer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnltext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnltext.SuspendLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlImage.SuspendLayout()
        CType(Me.rgdSign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesignation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.chkDefSign)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        Me.PanelControl2.Controls.Add(Me.lblname)
        Me.PanelControl2.Controls.Add(Me.chkname)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.txtCustomText)
        Me.PanelControl2.Controls.Add(Me.lbltime)
        Me.PanelControl2.Controls.Add(Me.cmbTime)
        Me.PanelControl2.Controls.Add(Me.cmbDate)
        Me.PanelControl2.Controls.Add(Me.txtCompNm)
        Me.PanelControl2.Controls.Add(Me.txtContactInfo)
        Me.PanelControl2.Controls.Add(Me.LabelControl4)
        Me.PanelControl2.Controls.Add(Me.lbldate)
        Me.PanelControl2.Controls.Add(Me.txtSignName)
        Me.PanelControl2.Controls.Add(Me.LabelControl3)
        Me.PanelControl2.Controls.Add(Me.PanelControl1)
        Me.PanelControl2.Controls.Add(Me.LabelControl1)
        Me.PanelControl2.Controls.Add(Me.rgdSign)
        Me.PanelControl2.Controls.Add(Me.txtDesignation)
        Me.PanelControl2.Controls.Add(Me.LabelControl2)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'chkDefSign
        '
        resources.ApplyResources(Me.chkDefSign, "chkDefSign")
        Me.chkDefSign.Name = "chkDefSign"
        Me.chkDefSign.Properties.Caption = resources.GetString("chkDefSign.Properties.Caption")
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'lblname
        '
        resources.ApplyResources(Me.lblname, "lblname")
        Me.lblname.Name = "lblname"
        '
        'chkname
        '
        resources.ApplyResources(Me.chkname, "chkname")
        Me.chkname.Name = "chkname"
        Me.chkname.Properties.Caption = resources.GetString("chkname.Properties.Caption")
        '
        'LabelControl6
        '
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'txtCustomText
        '
        resources.ApplyResources(Me.txtCustomText, "txtCustomText")
        Me.txtCustomText.Name = "txtCustomText"
        Me.txtCustomText.Properties.MaxLength = 50
        '
        'lbltime
        '
        resources.ApplyResources(Me.lbltime, "lbltime")
        Me.lbltime.Name = "lbltime"
        '
        'cmbTime
        '
        resources.ApplyResources(Me.cmbTime, "cmbTime")
        Me.cmbTime.Name = "cmbTime"
        Me.cmbTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbTime.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbTime.Properties.Items.AddRange(New Object() {resources.GetString("cmbTime.Properties.Items"), resources.GetString("cmbTime.Properties.Items1"), resources.GetString("cmbTime.Properties.Items2"), resources.GetString("cmbTime.Properties.Items3"), resources.GetString("cmbTime.Properties.Items4"), resources.GetString("cmbTime.Properties.Items5"), resources.GetString("cmbTime.Properties.Items6")})
        '
        'cmbDate
        '
        resources.ApplyResources(Me.cmbDate, "cmbDate")
        Me.cmbDate.Name = "cmbDate"
        Me.cmbDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDate.Properties.Items.AddRange(New Object() {resources.GetString("cmbDate.Properties.Items"), resources.GetString("cmbDate.Properties.Items1"), resources.GetString("cmbDate.Properties.Items2"), resources.GetString("cmbDate.Properties.Items3"), resources.GetString("cmbDate.Properties.Items4"), resources.GetString("cmbDate.Properties.Items5"), resources.GetString("cmbDate.Properties.Items6"), resources.GetString("cmbDate.Properties.Items7"), resources.GetString("cmbDate.Properties.Items8")})
        '
        'txtCompNm
        '
        resources.ApplyResources(Me.txtCompNm, "txtCompNm")
        Me.txtCompNm.Name = "txtCompNm"
        Me.txtCompNm.Properties.MaxLength = 50
        '
        'txtContactInfo
        '
        resources.ApplyResources(Me.txtContactInfo, "txtContactInfo")
        Me.txtContactInfo.Name = "txtContactInfo"
        Me.txtContactInfo.Properties.MaxLength = 50
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'lbldate
        '
        resources.ApplyResources(Me.lbldate, "lbldate")
        Me.lbldate.Name = "lbldate"
        '
        'txtSignName
        '
        resources.ApplyResources(Me.txtSignName, "txtSignName")
        Me.txtSignName.Name = "txtSignName"
        Me.txtSignName.Properties.MaxLength = 150
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.PanelControl3)
        Me.PanelControl1.Controls.Add(Me.pnltext)
        Me.PanelControl1.Controls.Add(Me.pnlImage)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Controls.Add(Me.picviewer)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'picviewer
        '
        Me.picviewer.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.picviewer, "picviewer")
        Me.picviewer.Name = "picviewer"
        Me.picviewer.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.picviewer.Properties.Appearance.Options.UseBackColor = True
        Me.picviewer.Properties.ReadOnly = True
        Me.picviewer.Properties.ShowMenu = False
        Me.picviewer.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'pnltext
        '
        Me.pnltext.Controls.Add(Me.btnbigfont)
        Me.pnltext.Controls.Add(Me.btnsmallfont)
        Me.pnltext.Controls.Add(Me.btnPrevStyle)
        Me.pnltext.Controls.Add(Me.LabelControl8)
        Me.pnltext.Controls.Add(Me.btnNextStyle)
        Me.pnltext.Controls.Add(Me.lblStyle)
        Me.pnltext.Controls.Add(Me.txtName)
        resources.ApplyResources(Me.pnltext, "pnltext")
        Me.pnltext.Name = "pnltext"
        '
        'btnbigfont
        '
        Me.btnbigfont.ImageOptions.Image = CType(resources.GetObject("btnbigfont.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnbigfont, "btnbigfont")
        Me.btnbigfont.Name = "btnbigfont"
        '
        'btnsmallfont
        '
        Me.btnsmallfont.ImageOptions.Image = CType(resources.GetObject("btnsmallfont.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnsmallfont, "btnsmallfont")
        Me.btnsmallfont.Name = "btnsmallfont"
        '
        'btnPrevStyle
        '
        Me.btnPrevStyle.ImageOptions.Image = CType(resources.GetObject("btnPrevStyle.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrevStyle.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnPrevStyle, "btnPrevStyle")
        Me.btnPrevStyle.Name = "btnPrevStyle"
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'btnNextStyle
        '
        Me.btnNextStyle.ImageOptions.Image = CType(resources.GetObject("btnNextStyle.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNextStyle.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnNextStyle, "btnNextStyle")
        Me.btnNextStyle.Name = "btnNextStyle"
        '
        'lblStyle
        '
        resources.ApplyResources(Me.lblStyle, "lblStyle")
        Me.lblStyle.Name = "lblStyle"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'pnlImage
        '
        Me.pnlImage.Controls.Add(Me.btnupload)
        Me.pnlImage.Controls.Add(Me.btnClearViewer)
        resources.ApplyResources(Me.pnlImage, "pnlImage")
        Me.pnlImage.Name = "pnlImage"
        '
        'btnupload
        '
        resources.ApplyResources(Me.btnupload, "btnupload")
        Me.btnupload.Name = "btnupload"
        '
        'btnClearViewer
        '
        resources.ApplyResources(Me.btnClearViewer, "btnClearViewer")
        Me.btnClearViewer.Name = "btnClearViewer"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'rgdSign
        '
        resources.ApplyResources(Me.rgdSign, "rgdSign")
        Me.rgdSign.Name = "rgdSign"
        Me.rgdSign.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgdSign.Properties.Appearance.Options.UseBackColor = True
        Me.rgdSign.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgdSign.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgdSign.Properties.Items"), resources.GetString("rgdSign.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgdSign.Properties.Items2"), resources.GetString("rgdSign.Properties.Items3"))})
        '
        'txtDesignation
        '
        resources.ApplyResources(Me.txtDesignation, "txtDesignation")
        Me.txtDesignation.Name = "txtDesignation"
        Me.txtDesignation.Properties.MaxLength = 50
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'OpenFileDialog1
        '
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'frmAddSignature
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.PanelControl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddSignature"
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.chkDefSign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustomText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCompNm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContactInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSignName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.picviewer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnltext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnltext.ResumeLayout(False)
        Me.pnltext.PerformLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlImage.ResumeLayout(False)
        CType(Me.rgdSign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesignation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnltext As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlImage As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnupload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgdSign As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtSignName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnClearViewer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmbDate As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lbldate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbTime As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lbltime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDesignation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCompNm As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCustomText As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtContactInfo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblname As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkname As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picviewer As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnPrevStyle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNextStyle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblStyle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDefSign As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnbigfont As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnsmallfont As DevExpress.XtraEditors.SimpleButton
End Class
