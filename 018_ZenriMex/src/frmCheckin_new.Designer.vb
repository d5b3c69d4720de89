Partial Class frmCheckin_new
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckin_new))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.ChkSubFolders = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDelete = New DevExpress.XtraEditors.CheckEdit()
        Me.tbxVersion = New DevExpress.XtraEditors.TextEdit()
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.chkNewVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.tcCheckIn = New DevExpress.XtraTab.XtraTabControl()
        Me.tpOptions = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlOverwrite = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.chkSaveAs = New DevExpress.XtraEditors.CheckEdit()
        Me.lblOption = New DevExpress.XtraEditors.LabelControl()
        Me.tpActions = New DevExpress.XtraTab.XtraTabPage()
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit()
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWF = New DevExpress.XtraEditors.LabelControl()
        Me.lkupWF = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblSection = New DevExpress.XtraEditors.LabelControl()
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.tpNotification = New DevExpress.XtraTab.XtraTabPage()
        Me.dvAttachUser = New dvAttachment.dvAttachment()
        Me.chkNotifyUser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotifyOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.btnUndo = New DevExpress.XtraEditors.SimpleButton()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker()
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbxVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcCheckIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCheckIn.SuspendLayout()
        CType(Me.pnlOverwrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveAs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotifyUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotifyOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkSubFolders
        '
        resources.ApplyResources(Me.ChkSubFolders, "ChkSubFolders")
        Me.ChkSubFolders.Name = "ChkSubFolders"
        Me.ChkSubFolders.Properties.Caption = resources.GetString("ChkSubFolders.Properties.Caption")
        '
        'chkCheckout
        '
        resources.ApplyResources(Me.chkCheckout, "chkCheckout")
        Me.chkCheckout.Name = "chkCheckout"
        Me.chkCheckout.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckout.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckout.Properties.Caption = resources.GetString("chkCheckout.Properties.Caption")
        Me.chkCheckout.Properties.GlyphVAlignment = CType(resources.GetObject("chkCheckout.Properties.GlyphVAlignment"), DevExpress.Utils.VertAlignment)
        '
        'chkDelete
        '
        resources.ApplyResources(Me.chkDelete, "chkDelete")
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDelete.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDelete.Properties.AutoHeight = CType(resources.GetObject("chkDelete.Properties.AutoHeight"), Boolean)
        Me.chkDelete.Properties.Caption = resources.GetString("chkDelete.Properties.Caption")
        '
        'tbxVersion
        '
        resources.ApplyResources(Me.tbxVersion, "tbxVersion")
        Me.tbxVersion.Name = "tbxVersion"
        Me.tbxVersion.Properties.MaxLength = 120
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.tbxVersion, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.tbxVersion, OptionsSpelling1)
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.Name = "lblVersion"
        '
        'chkNewVersion
        '
        resources.ApplyResources(Me.chkNewVersion, "chkNewVersion")
        Me.chkNewVersion.Name = "chkNewVersion"
        Me.chkNewVersion.Properties.Caption = resources.GetString("chkNewVersion.Properties.Caption")
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'tcCheckIn
        '
        resources.ApplyResources(Me.tcCheckIn, "tcCheckIn")
        Me.tcCheckIn.Name = "tcCheckIn"
        Me.tcCheckIn.SelectedTabPage = Me.tpOptions
        Me.tcCheckIn.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpOptions, Me.tpActions, Me.tpNotification})
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.pnlOverwrite)
        Me.tpOptions.Controls.Add(Me.chkSaveAs)
        Me.tpOptions.Controls.Add(Me.lblOption)
        Me.tpOptions.Controls.Add(Me.ChkSubFolders)
        Me.tpOptions.Controls.Add(Me.chkNewVersion)
        Me.tpOptions.Controls.Add(Me.chkCheckout)
        Me.tpOptions.Controls.Add(Me.lblVersion)
        Me.tpOptions.Controls.Add(Me.chkDelete)
        Me.tpOptions.Controls.Add(Me.tbxVersion)
        resources.ApplyResources(Me.tpOptions, "tpOptions")
        Me.tpOptions.Name = "tpOptions"
        '
        'pnlOverwrite
        '
        Me.pnlOverwrite.Appearance.BackColor2 = CType(resources.GetObject("pnlOverwrite.Appearance.BackColor2"), System.Drawing.Color)
        Me.pnlOverwrite.Controls.Add(Me.LabelControl9)
        resources.ApplyResources(Me.pnlOverwrite, "pnlOverwrite")
        Me.pnlOverwrite.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlOverwrite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlOverwrite.Name = "pnlOverwrite"
        '
        'LabelControl9
        '
        Me.LabelControl9.AllowHtmlString = True
        Me.LabelControl9.Appearance.BackColor = CType(resources.GetObject("LabelControl9.Appearance.BackColor"), System.Drawing.Color)
        Me.LabelControl9.Appearance.Options.UseBackColor = True
        Me.LabelControl9.Appearance.Options.UseTextOptions = True
        Me.LabelControl9.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'chkSaveAs
        '
        resources.ApplyResources(Me.chkSaveAs, "chkSaveAs")
        Me.chkSaveAs.Name = "chkSaveAs"
        Me.chkSaveAs.Properties.Caption = resources.GetString("chkSaveAs.Properties.Caption")
        '
        'lblOption
        '
        resources.ApplyResources(Me.lblOption, "lblOption")
        Me.lblOption.Name = "lblOption"
        '
        'tpActions
        '
        Me.tpActions.Controls.Add(Me.txtNotes)
        Me.tpActions.Controls.Add(Me.cmbIcon)
        Me.tpActions.Controls.Add(Me.LabelControl3)
        Me.tpActions.Controls.Add(Me.LabelControl2)
        Me.tpActions.Controls.Add(Me.lblWF)
        Me.tpActions.Controls.Add(Me.lkupWF)
        Me.tpActions.Controls.Add(Me.lblSection)
        Me.tpActions.Controls.Add(Me.lkupSection)
        resources.ApplyResources(Me.tpActions, "tpActions")
        Me.tpActions.Name = "tpActions"
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtNotes, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtNotes, OptionsSpelling2)
        '
        'cmbIcon
        '
        resources.ApplyResources(Me.cmbIcon, "cmbIcon")
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbIcon.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'lblWF
        '
        resources.ApplyResources(Me.lblWF, "lblWF")
        Me.lblWF.Name = "lblWF"
        '
        'lkupWF
        '
        resources.ApplyResources(Me.lkupWF, "lkupWF")
        Me.lkupWF.Name = "lkupWF"
        Me.lkupWF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupWF.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupWF.Properties.MaxLength = 50
        Me.lkupWF.Properties.NullText = resources.GetString("lkupWF.Properties.NullText")
        Me.lkupWF.Properties.ShowFooter = False
        Me.lkupWF.Properties.ShowHeader = False
        Me.lkupWF.Properties.ValidateOnEnterKey = True
        '
        'lblSection
        '
        resources.ApplyResources(Me.lblSection, "lblSection")
        Me.lblSection.Name = "lblSection"
        '
        'lkupSection
        '
        resources.ApplyResources(Me.lkupSection, "lkupSection")
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSection.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSection.Properties.MaxLength = 50
        Me.lkupSection.Properties.NullText = resources.GetString("lkupSection.Properties.NullText")
        Me.lkupSection.Properties.ShowFooter = False
        Me.lkupSection.Properties.ShowHeader = False
        Me.lkupSection.Properties.ValidateOnEnterKey = True
        '
        'tpNotification
        '
        Me.tpNotification.Controls.Add(Me.dvAttachUser)
        Me.tpNotification.Controls.Add(Me.chkNotifyUser)
        Me.tpNotification.Controls.Add(Me.chkNotifyOwner)
        Me.tpNotification.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.tpNotification, "tpNotification")
        Me.tpNotification.Name = "tpNotification"
        '
        'dvAttachUser
        '
        resources.ApplyResources(Me.dvAttachUser, "dvAttachUser")
        Me.dvAttachUser.AllowDelete = False
        Me.dvAttachUser.ConnectionString = ""
        Me.dvAttachUser.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowBackwardSend
        Me.dvAttachUser.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.dvAttachUser.InstanceID = 0
        Me.dvAttachUser.IsAllowExternalUser = False
        Me.dvAttachUser.IsAllowReadOnlyUser = False
        Me.dvAttachUser.IsTriggeredByUser = False
        Me.dvAttachUser.Name = "dvAttachUser"
        Me.dvAttachUser.ShowDynamicIndexUser = True
        Me.dvAttachUser.ShowItemBorder = True
        Me.dvAttachUser.ShowItemList = True
        Me.dvAttachUser.ShowLinkButton = True
        Me.dvAttachUser.ShowOnlyInitiator = False
        Me.dvAttachUser.ShowSelectAll = False
        Me.dvAttachUser.ShowWorkflowUser = False
        Me.dvAttachUser.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Browse
        Me.dvAttachUser.UserID = Nothing
        Me.dvAttachUser.WorkflowID = ""
        '
        'chkNotifyUser
        '
        resources.ApplyResources(Me.chkNotifyUser, "chkNotifyUser")
        Me.chkNotifyUser.Name = "chkNotifyUser"
        Me.chkNotifyUser.Properties.Caption = resources.GetString("chkNotifyUser.Properties.Caption")
        '
        'chkNotifyOwner
        '
        resources.ApplyResources(Me.chkNotifyOwner, "chkNotifyOwner")
        Me.chkNotifyOwner.Name = "chkNotifyOwner"
        Me.chkNotifyOwner.Properties.Caption = resources.GetString("chkNotifyOwner.Properties.Caption")
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'btnUndo
        '
        resources.ApplyResources(Me.btnUndo, "btnUndo")
        Me.btnUndo.Name = "btnUndo"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        Me.SpellChecker1.ParentContainer = Me
        '
        'frmCheckin_new
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnUndo)
        Me.Controls.Add(Me.tcCheckIn)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckin_new"
        Me.TopMost = True
        CType(Me.ChkSubFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbxVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcCheckIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCheckIn.ResumeLayout(False)
        CType(Me.pnlOverwrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveAs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotifyUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotifyOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tcCheckIn As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpOptions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpActions As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpNotification As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWF As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupWF As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblSection As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents chkNotifyUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotifyOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dvAttachUser As dvAttachment.dvAttachment
    Friend WithEvents lblOption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnUndo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkSaveAs As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlOverwrite As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents chkNewVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbxVersion As DevExpress.XtraEditors.TextEdit
    Public WithEvents ChkSubFolders As DevExpress.XtraEditors.CheckEdit
End Class
