Partial Class frmEmailTemplate_Client
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailTemplate_Client))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtFrom = New DevExpress.XtraEditors.LabelControl()
        Me.btnAdrsbook = New DevExpress.XtraEditors.SimpleButton()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.FontBar1 = New DevExpress.XtraRichEdit.UI.FontBar()
        Me.rcmessage = New DevExpress.XtraRichEdit.RichEditControl()
        Me.ChangeFontNameItem1 = New DevExpress.XtraRichEdit.UI.ChangeFontNameItem()
        Me.RepositoryItemFontEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemFontEdit()
        Me.ChangeFontSizeItem1 = New DevExpress.XtraRichEdit.UI.ChangeFontSizeItem()
        Me.RepositoryItemRichEditFontSizeEdit1 = New DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit()
        Me.FontSizeIncreaseItem1 = New DevExpress.XtraRichEdit.UI.FontSizeIncreaseItem()
        Me.FontSizeDecreaseItem1 = New DevExpress.XtraRichEdit.UI.FontSizeDecreaseItem()
        Me.ToggleFontBoldItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontBoldItem()
        Me.ToggleFontItalicItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontItalicItem()
        Me.ToggleFontUnderlineItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontUnderlineItem()
        Me.ToggleFontStrikeoutItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontStrikeoutItem()
        Me.ChangeFontColorItem1 = New DevExpress.XtraRichEdit.UI.ChangeFontColorItem()
        Me.ToggleBulletedListItem1 = New DevExpress.XtraRichEdit.UI.ToggleBulletedListItem()
        Me.ToggleMultiLevelListItem1 = New DevExpress.XtraRichEdit.UI.ToggleMultiLevelListItem()
        Me.ToggleNumberingListItem1 = New DevExpress.XtraRichEdit.UI.ToggleNumberingListItem()
        Me.ToggleParagraphAlignmentLeftItem1 = New DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentLeftItem()
        Me.ToggleParagraphAlignmentCenterItem1 = New DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentCenterItem()
        Me.ToggleParagraphAlignmentRightItem1 = New DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentRightItem()
        Me.ToggleParagraphAlignmentJustifyItem1 = New DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentJustifyItem()
        Me.CopyItem1 = New DevExpress.XtraRichEdit.UI.CopyItem()
        Me.PasteItem1 = New DevExpress.XtraRichEdit.UI.PasteItem()
        Me.CutItem1 = New DevExpress.XtraRichEdit.UI.CutItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ChangeFloatingObjectFillColorItem1 = New DevExpress.XtraRichEdit.UI.ChangeFloatingObjectFillColorItem()
        Me.ChangeFloatingObjectOutlineColorItem1 = New DevExpress.XtraRichEdit.UI.ChangeFloatingObjectOutlineColorItem()
        Me.ChangeFloatingObjectOutlineWeightItem1 = New DevExpress.XtraRichEdit.UI.ChangeFloatingObjectOutlineWeightItem()
        Me.RepositoryItemFloatingObjectOutlineWeight1 = New DevExpress.XtraRichEdit.Forms.Design.RepositoryItemFloatingObjectOutlineWeight()
        Me.ChangeFloatingObjectTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.ChangeFloatingObjectTextWrapTypeItem()
        Me.SetFloatingObjectSquareTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectSquareTextWrapTypeItem()
        Me.SetFloatingObjectTightTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectTightTextWrapTypeItem()
        Me.SetFloatingObjectThroughTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectThroughTextWrapTypeItem()
        Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectTopAndBottomTextWrapTypeItem()
        Me.SetFloatingObjectBehindTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectBehindTextWrapTypeItem()
        Me.SetFloatingObjectInFrontOfTextWrapTypeItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectInFrontOfTextWrapTypeItem()
        Me.ChangeFloatingObjectAlignmentItem1 = New DevExpress.XtraRichEdit.UI.ChangeFloatingObjectAlignmentItem()
        Me.SetFloatingObjectTopLeftAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectTopLeftAlignmentItem()
        Me.SetFloatingObjectTopCenterAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectTopCenterAlignmentItem()
        Me.SetFloatingObjectTopRightAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectTopRightAlignmentItem()
        Me.SetFloatingObjectMiddleLeftAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectMiddleLeftAlignmentItem()
        Me.SetFloatingObjectMiddleCenterAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectMiddleCenterAlignmentItem()
        Me.SetFloatingObjectMiddleRightAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectMiddleRightAlignmentItem()
        Me.SetFloatingObjectBottomLeftAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectBottomLeftAlignmentItem()
        Me.SetFloatingObjectBottomCenterAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectBottomCenterAlignmentItem()
        Me.SetFloatingObjectBottomRightAlignmentItem1 = New DevExpress.XtraRichEdit.UI.SetFloatingObjectBottomRightAlignmentItem()
        Me.FloatingObjectBringForwardSubItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectBringForwardSubItem()
        Me.FloatingObjectBringForwardItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectBringForwardItem()
        Me.FloatingObjectBringToFrontItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectBringToFrontItem()
        Me.FloatingObjectBringInFrontOfTextItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectBringInFrontOfTextItem()
        Me.FloatingObjectSendBackwardSubItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectSendBackwardSubItem()
        Me.FloatingObjectSendBackwardItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectSendBackwardItem()
        Me.FloatingObjectSendToBackItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectSendToBackItem()
        Me.FloatingObjectSendBehindTextItem1 = New DevExpress.XtraRichEdit.UI.FloatingObjectSendBehindTextItem()
        Me.UndoItem1 = New DevExpress.XtraRichEdit.UI.UndoItem()
        Me.RedoItem1 = New DevExpress.XtraRichEdit.UI.RedoItem()
        Me.FileNewItem1 = New DevExpress.XtraRichEdit.UI.FileNewItem()
        Me.FileOpenItem1 = New DevExpress.XtraRichEdit.UI.FileOpenItem()
        Me.FileSaveItem1 = New DevExpress.XtraRichEdit.UI.FileSaveItem()
        Me.FileSaveAsItem1 = New DevExpress.XtraRichEdit.UI.FileSaveAsItem()
        Me.QuickPrintItem1 = New DevExpress.XtraRichEdit.UI.QuickPrintItem()
        Me.PrintItem1 = New DevExpress.XtraRichEdit.UI.PrintItem()
        Me.PrintPreviewItem1 = New DevExpress.XtraRichEdit.UI.PrintPreviewItem()
        Me.PasteSpecialItem1 = New DevExpress.XtraRichEdit.UI.PasteSpecialItem()
        Me.ToggleFontDoubleUnderlineItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontDoubleUnderlineItem()
        Me.ToggleFontDoubleStrikeoutItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontDoubleStrikeoutItem()
        Me.ToggleFontSuperscriptItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontSuperscriptItem()
        Me.ToggleFontSubscriptItem1 = New DevExpress.XtraRichEdit.UI.ToggleFontSubscriptItem()
        Me.ChangeFontBackColorItem1 = New DevExpress.XtraRichEdit.UI.ChangeFontBackColorItem()
        Me.ChangeTextCaseItem1 = New DevExpress.XtraRichEdit.UI.ChangeTextCaseItem()
        Me.MakeTextUpperCaseItem1 = New DevExpress.XtraRichEdit.UI.MakeTextUpperCaseItem()
        Me.MakeTextLowerCaseItem1 = New DevExpress.XtraRichEdit.UI.MakeTextLowerCaseItem()
        Me.CapitalizeEachWordCaseItem1 = New DevExpress.XtraRichEdit.UI.CapitalizeEachWordCaseItem()
        Me.ToggleTextCaseItem1 = New DevExpress.XtraRichEdit.UI.ToggleTextCaseItem()
        Me.ClearFormattingItem1 = New DevExpress.XtraRichEdit.UI.ClearFormattingItem()
        Me.ShowFontFormItem1 = New DevExpress.XtraRichEdit.UI.ShowFontFormItem()
        Me.DecreaseIndentItem1 = New DevExpress.XtraRichEdit.UI.DecreaseIndentItem()
        Me.IncreaseIndentItem1 = New DevExpress.XtraRichEdit.UI.IncreaseIndentItem()
        Me.ToggleShowWhitespaceItem1 = New DevExpress.XtraRichEdit.UI.ToggleShowWhitespaceItem()
        Me.ChangeParagraphLineSpacingItem1 = New DevExpress.XtraRichEdit.UI.ChangeParagraphLineSpacingItem()
        Me.SetSingleParagraphSpacingItem1 = New DevExpress.XtraRichEdit.UI.SetSingleParagraphSpacingItem()
        Me.SetSesquialteralParagraphSpacingItem1 = New DevExpress.XtraRichEdit.UI.SetSesquialteralParagraphSpacingItem()
        Me.SetDoubleParagraphSpacingItem1 = New DevExpress.XtraRichEdit.UI.SetDoubleParagraphSpacingItem()
        Me.ShowLineSpacingFormItem1 = New DevExpress.XtraRichEdit.UI.ShowLineSpacingFormItem()
        Me.AddSpacingBeforeParagraphItem1 = New DevExpress.XtraRichEdit.UI.AddSpacingBeforeParagraphItem()
        Me.RemoveSpacingBeforeParagraphItem1 = New DevExpress.XtraRichEdit.UI.RemoveSpacingBeforeParagraphItem()
        Me.AddSpacingAfterParagraphItem1 = New DevExpress.XtraRichEdit.UI.AddSpacingAfterParagraphItem()
        Me.RemoveSpacingAfterParagraphItem1 = New DevExpress.XtraRichEdit.UI.RemoveSpacingAfterParagraphItem()
        Me.ChangeParagraphBackColorItem1 = New DevExpress.XtraRichEdit.UI.ChangeParagraphBackColorItem()
        Me.ShowParagraphFormItem1 = New DevExpress.XtraRichEdit.UI.ShowParagraphFormItem()
        Me.ChangeStyleItem1 = New DevExpress.XtraRichEdit.UI.ChangeStyleItem()
        Me.RepositoryItemRichEditStyleEdit1 = New DevExpress.XtraRichEdit.Design.RepositoryItemRichEditStyleEdit()
        Me.ShowEditStyleFormItem1 = New DevExpress.XtraRichEdit.UI.ShowEditStyleFormItem()
        Me.FindItem1 = New DevExpress.XtraRichEdit.UI.FindItem()
        Me.ReplaceItem1 = New DevExpress.XtraRichEdit.UI.ReplaceItem()
        Me.InsertPageBreakItem21 = New DevExpress.XtraRichEdit.UI.InsertPageBreakItem2()
        Me.InsertTableItem1 = New DevExpress.XtraRichEdit.UI.InsertTableItem()
        Me.InsertPictureItem1 = New DevExpress.XtraRichEdit.UI.InsertPictureItem()
        Me.InsertFloatingPictureItem1 = New DevExpress.XtraRichEdit.UI.InsertFloatingPictureItem()
        Me.InsertBookmarkItem1 = New DevExpress.XtraRichEdit.UI.InsertBookmarkItem()
        Me.InsertHyperlinkItem1 = New DevExpress.XtraRichEdit.UI.InsertHyperlinkItem()
        Me.EditPageHeaderItem1 = New DevExpress.XtraRichEdit.UI.EditPageHeaderItem()
        Me.EditPageFooterItem1 = New DevExpress.XtraRichEdit.UI.EditPageFooterItem()
        Me.InsertPageNumberItem1 = New DevExpress.XtraRichEdit.UI.InsertPageNumberItem()
        Me.InsertPageCountItem1 = New DevExpress.XtraRichEdit.UI.InsertPageCountItem()
        Me.InsertTextBoxItem1 = New DevExpress.XtraRichEdit.UI.InsertTextBoxItem()
        Me.InsertSymbolItem1 = New DevExpress.XtraRichEdit.UI.InsertSymbolItem()
        Me.txtSub = New System.Windows.Forms.TextBox()
        Me.DvAttachment1 = New dvAttachment.dvAttachment()
        Me.TknBcc = New DevExpress.XtraEditors.TokenEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.TknTo = New DevExpress.XtraEditors.TokenEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnSend = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.RichEditBarController1 = New DevExpress.XtraRichEdit.UI.RichEditBarController(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemFontEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichEditFontSizeEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemFloatingObjectOutlineWeight1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRichEditStyleEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TknBcc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TknTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RichEditBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtFrom)
        Me.PanelControl1.Controls.Add(Me.btnAdrsbook)
        Me.PanelControl1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.PanelControl1.Controls.Add(Me.rcmessage)
        Me.PanelControl1.Controls.Add(Me.txtSub)
        Me.PanelControl1.Controls.Add(Me.DvAttachment1)
        Me.PanelControl1.Controls.Add(Me.TknBcc)
        Me.PanelControl1.Controls.Add(Me.TknTo)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'txtFrom
        '
        resources.ApplyResources(Me.txtFrom, "txtFrom")
        Me.txtFrom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtFrom.Name = "txtFrom"
        '
        'btnAdrsbook
        '
        resources.ApplyResources(Me.btnAdrsbook, "btnAdrsbook")
        Me.btnAdrsbook.Name = "btnAdrsbook"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockControl1, "StandaloneBarDockControl1")
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.FontBar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ChangeFloatingObjectFillColorItem1, Me.ChangeFloatingObjectOutlineColorItem1, Me.ChangeFloatingObjectOutlineWeightItem1, Me.ChangeFloatingObjectTextWrapTypeItem1, Me.SetFloatingObjectSquareTextWrapTypeItem1, Me.SetFloatingObjectTightTextWrapTypeItem1, Me.SetFloatingObjectThroughTextWrapTypeItem1, Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1, Me.SetFloatingObjectBehindTextWrapTypeItem1, Me.SetFloatingObjectInFrontOfTextWrapTypeItem1, Me.ChangeFloatingObjectAlignmentItem1, Me.SetFloatingObjectTopLeftAlignmentItem1, Me.SetFloatingObjectTopCenterAlignmentItem1, Me.SetFloatingObjectTopRightAlignmentItem1, Me.SetFloatingObjectMiddleLeftAlignmentItem1, Me.SetFloatingObjectMiddleCenterAlignmentItem1, Me.SetFloatingObjectMiddleRightAlignmentItem1, Me.SetFloatingObjectBottomLeftAlignmentItem1, Me.SetFloatingObjectBottomCenterAlignmentItem1, Me.SetFloatingObjectBottomRightAlignmentItem1, Me.FloatingObjectBringForwardSubItem1, Me.FloatingObjectBringForwardItem1, Me.FloatingObjectBringToFrontItem1, Me.FloatingObjectBringInFrontOfTextItem1, Me.FloatingObjectSendBackwardSubItem1, Me.FloatingObjectSendBackwardItem1, Me.FloatingObjectSendToBackItem1, Me.FloatingObjectSendBehindTextItem1, Me.UndoItem1, Me.RedoItem1, Me.FileNewItem1, Me.FileOpenItem1, Me.FileSaveItem1, Me.FileSaveAsItem1, Me.QuickPrintItem1, Me.PrintItem1, Me.PrintPreviewItem1, Me.PasteItem1, Me.CutItem1, Me.CopyItem1, Me.PasteSpecialItem1, Me.ChangeFontNameItem1, Me.ChangeFontSizeItem1, Me.FontSizeIncreaseItem1, Me.FontSizeDecreaseItem1, Me.ToggleFontBoldItem1, Me.ToggleFontItalicItem1, Me.ToggleFontUnderlineItem1, Me.ToggleFontDoubleUnderlineItem1, Me.ToggleFontStrikeoutItem1, Me.ToggleFontDoubleStrikeoutItem1, Me.ToggleFontSuperscriptItem1, Me.ToggleFontSubscriptItem1, Me.ChangeFontColorItem1, Me.ChangeFontBackColorItem1, Me.ChangeTextCaseItem1, Me.MakeTextUpperCaseItem1, Me.MakeTextLowerCaseItem1, Me.CapitalizeEachWordCaseItem1, Me.ToggleTextCaseItem1, Me.ClearFormattingItem1, Me.ShowFontFormItem1, Me.ToggleBulletedListItem1, Me.ToggleNumberingListItem1, Me.ToggleMultiLevelListItem1, Me.DecreaseIndentItem1, Me.IncreaseIndentItem1, Me.ToggleParagraphAlignmentLeftItem1, Me.ToggleParagraphAlignmentCenterItem1, Me.ToggleParagraphAlignmentRightItem1, Me.ToggleParagraphAlignmentJustifyItem1, Me.ToggleShowWhitespaceItem1, Me.ChangeParagraphLineSpacingItem1, Me.SetSingleParagraphSpacingItem1, Me.SetSesquialteralParagraphSpacingItem1, Me.SetDoubleParagraphSpacingItem1, Me.ShowLineSpacingFormItem1, Me.AddSpacingBeforeParagraphItem1, Me.RemoveSpacingBeforeParagraphItem1, Me.AddSpacingAfterParagraphItem1, Me.RemoveSpacingAfterParagraphItem1, Me.ChangeParagraphBackColorItem1, Me.ShowParagraphFormItem1, Me.ChangeStyleItem1, Me.ShowEditStyleFormItem1, Me.FindItem1, Me.ReplaceItem1, Me.InsertPageBreakItem21, Me.InsertTableItem1, Me.InsertPictureItem1, Me.InsertFloatingPictureItem1, Me.InsertBookmarkItem1, Me.InsertHyperlinkItem1, Me.EditPageHeaderItem1, Me.EditPageFooterItem1, Me.InsertPageNumberItem1, Me.InsertPageCountItem1, Me.InsertTextBoxItem1, Me.InsertSymbolItem1})
        Me.BarManager1.MaxItemId = 99
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemFloatingObjectOutlineWeight1, Me.RepositoryItemFontEdit1, Me.RepositoryItemRichEditFontSizeEdit1, Me.RepositoryItemRichEditStyleEdit1})
        '
        'FontBar1
        '
        Me.FontBar1.Control = Me.rcmessage
        Me.FontBar1.DockCol = 0
        Me.FontBar1.DockRow = 0
        Me.FontBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.FontBar1.FloatLocation = New System.Drawing.Point(1724, 303)
        Me.FontBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ChangeFontNameItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ChangeFontSizeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FontSizeIncreaseItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FontSizeDecreaseItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleFontBoldItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleFontItalicItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleFontUnderlineItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleFontStrikeoutItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ChangeFontColorItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleBulletedListItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleMultiLevelListItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleNumberingListItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleParagraphAlignmentLeftItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleParagraphAlignmentCenterItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleParagraphAlignmentRightItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleParagraphAlignmentJustifyItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.CopyItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PasteItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.CutItem1)})
        Me.FontBar1.Offset = 1
        Me.FontBar1.OptionsBar.AllowQuickCustomization = False
        Me.FontBar1.OptionsBar.DisableClose = True
        Me.FontBar1.OptionsBar.DrawDragBorder = False
        Me.FontBar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        '
        'rcmessage
        '
        Me.rcmessage.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        resources.ApplyResources(Me.rcmessage, "rcmessage")
        Me.rcmessage.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.rcmessage.MenuManager = Me.BarManager1
        Me.rcmessage.Name = "rcmessage"
        Me.rcmessage.Options.Annotations.Comments.Visibility = DevExpress.XtraRichEdit.RichEditCommentVisibility.Hidden
        Me.rcmessage.Options.Behavior.CreateNew = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Behavior.Open = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Behavior.Printing = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Behavior.Save = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Behavior.SaveAs = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Behavior.ShowPopupMenu = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.rcmessage.Options.Printing.PrintPreviewFormKind = DevExpress.XtraRichEdit.PrintPreviewFormKind.Bars
        '
        'ChangeFontNameItem1
        '
        Me.ChangeFontNameItem1.Edit = Me.RepositoryItemFontEdit1
        resources.ApplyResources(Me.ChangeFontNameItem1, "ChangeFontNameItem1")
        Me.ChangeFontNameItem1.Id = 28
        Me.ChangeFontNameItem1.Name = "ChangeFontNameItem1"
        '
        'RepositoryItemFontEdit1
        '
        resources.ApplyResources(Me.RepositoryItemFontEdit1, "RepositoryItemFontEdit1")
        Me.RepositoryItemFontEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemFontEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemFontEdit1.Name = "RepositoryItemFontEdit1"
        '
        'ChangeFontSizeItem1
        '
        Me.ChangeFontSizeItem1.Edit = Me.RepositoryItemRichEditFontSizeEdit1
        resources.ApplyResources(Me.ChangeFontSizeItem1, "ChangeFontSizeItem1")
        Me.ChangeFontSizeItem1.Id = 34
        Me.ChangeFontSizeItem1.Name = "ChangeFontSizeItem1"
        '
        'RepositoryItemRichEditFontSizeEdit1
        '
        resources.ApplyResources(Me.RepositoryItemRichEditFontSizeEdit1, "RepositoryItemRichEditFontSizeEdit1")
        Me.RepositoryItemRichEditFontSizeEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemRichEditFontSizeEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemRichEditFontSizeEdit1.Control = Me.rcmessage
        Me.RepositoryItemRichEditFontSizeEdit1.Name = "RepositoryItemRichEditFontSizeEdit1"
        '
        'FontSizeIncreaseItem1
        '
        Me.FontSizeIncreaseItem1.Id = 35
        Me.FontSizeIncreaseItem1.Name = "FontSizeIncreaseItem1"
        '
        'FontSizeDecreaseItem1
        '
        Me.FontSizeDecreaseItem1.Id = 36
        Me.FontSizeDecreaseItem1.Name = "FontSizeDecreaseItem1"
        '
        'ToggleFontBoldItem1
        '
        Me.ToggleFontBoldItem1.Id = 37
        Me.ToggleFontBoldItem1.Name = "ToggleFontBoldItem1"
        '
        'ToggleFontItalicItem1
        '
        Me.ToggleFontItalicItem1.Id = 38
        Me.ToggleFontItalicItem1.Name = "ToggleFontItalicItem1"
        '
        'ToggleFontUnderlineItem1
        '
        Me.ToggleFontUnderlineItem1.Id = 39
        Me.ToggleFontUnderlineItem1.Name = "ToggleFontUnderlineItem1"
        '
        'ToggleFontStrikeoutItem1
        '
        Me.ToggleFontStrikeoutItem1.Id = 41
        Me.ToggleFontStrikeoutItem1.Name = "ToggleFontStrikeoutItem1"
        '
        'ChangeFontColorItem1
        '
        Me.ChangeFontColorItem1.Id = 45
        Me.ChangeFontColorItem1.Name = "ChangeFontColorItem1"
        '
        'ToggleBulletedListItem1
        '
        Me.ToggleBulletedListItem1.Id = 54
        Me.ToggleBulletedListItem1.Name = "ToggleBulletedListItem1"
        '
        'ToggleMultiLevelListItem1
        '
        Me.ToggleMultiLevelListItem1.Id = 56
        Me.ToggleMultiLevelListItem1.Name = "ToggleMultiLevelListItem1"
        '
        'ToggleNumberingListItem1
        '
        Me.ToggleNumberingListItem1.Id = 55
        Me.ToggleNumberingListItem1.Name = "ToggleNumberingListItem1"
        '
        'ToggleParagraphAlignmentLeftItem1
        '
        Me.ToggleParagraphAlignmentLeftItem1.Id = 59
        Me.ToggleParagraphAlignmentLeftItem1.Name = "ToggleParagraphAlignmentLeftItem1"
        '
        'ToggleParagraphAlignmentCenterItem1
        '
        Me.ToggleParagraphAlignmentCenterItem1.Id = 60
        Me.ToggleParagraphAlignmentCenterItem1.Name = "ToggleParagraphAlignmentCenterItem1"
        '
        'ToggleParagraphAlignmentRightItem1
        '
        Me.ToggleParagraphAlignmentRightItem1.Id = 61
        Me.ToggleParagraphAlignmentRightItem1.Name = "ToggleParagraphAlignmentRightItem1"
        '
        'ToggleParagraphAlignmentJustifyItem1
        '
        Me.ToggleParagraphAlignmentJustifyItem1.Id = 62
        Me.ToggleParagraphAlignmentJustifyItem1.Name = "ToggleParagraphAlignmentJustifyItem1"
        '
        'CopyItem1
        '
        Me.CopyItem1.Id = 32
        Me.CopyItem1.Name = "CopyItem1"
        '
        'PasteItem1
        '
        Me.PasteItem1.Id = 30
        Me.PasteItem1.Name = "PasteItem1"
        '
        'CutItem1
        '
        Me.CutItem1.Id = 31
        Me.CutItem1.Name = "CutItem1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManager1
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManager1
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManager1
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManager1
        '
        'ChangeFloatingObjectFillColorItem1
        '
        Me.ChangeFloatingObjectFillColorItem1.Id = 0
        Me.ChangeFloatingObjectFillColorItem1.Name = "ChangeFloatingObjectFillColorItem1"
        '
        'ChangeFloatingObjectOutlineColorItem1
        '
        Me.ChangeFloatingObjectOutlineColorItem1.Id = 1
        Me.ChangeFloatingObjectOutlineColorItem1.Name = "ChangeFloatingObjectOutlineColorItem1"
        '
        'ChangeFloatingObjectOutlineWeightItem1
        '
        Me.ChangeFloatingObjectOutlineWeightItem1.Edit = Me.RepositoryItemFloatingObjectOutlineWeight1
        Me.ChangeFloatingObjectOutlineWeightItem1.EditValue = 20
        Me.ChangeFloatingObjectOutlineWeightItem1.Id = 2
        Me.ChangeFloatingObjectOutlineWeightItem1.Name = "ChangeFloatingObjectOutlineWeightItem1"
        '
        'RepositoryItemFloatingObjectOutlineWeight1
        '
        resources.ApplyResources(Me.RepositoryItemFloatingObjectOutlineWeight1, "RepositoryItemFloatingObjectOutlineWeight1")
        Me.RepositoryItemFloatingObjectOutlineWeight1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemFloatingObjectOutlineWeight1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemFloatingObjectOutlineWeight1.Control = Me.rcmessage
        Me.RepositoryItemFloatingObjectOutlineWeight1.Name = "RepositoryItemFloatingObjectOutlineWeight1"
        '
        'ChangeFloatingObjectTextWrapTypeItem1
        '
        Me.ChangeFloatingObjectTextWrapTypeItem1.Id = 3
        Me.ChangeFloatingObjectTextWrapTypeItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectSquareTextWrapTypeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectTightTextWrapTypeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectThroughTextWrapTypeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectBehindTextWrapTypeItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectInFrontOfTextWrapTypeItem1)})
        Me.ChangeFloatingObjectTextWrapTypeItem1.Name = "ChangeFloatingObjectTextWrapTypeItem1"
        '
        'SetFloatingObjectSquareTextWrapTypeItem1
        '
        Me.SetFloatingObjectSquareTextWrapTypeItem1.Id = 4
        Me.SetFloatingObjectSquareTextWrapTypeItem1.Name = "SetFloatingObjectSquareTextWrapTypeItem1"
        '
        'SetFloatingObjectTightTextWrapTypeItem1
        '
        Me.SetFloatingObjectTightTextWrapTypeItem1.Id = 5
        Me.SetFloatingObjectTightTextWrapTypeItem1.Name = "SetFloatingObjectTightTextWrapTypeItem1"
        '
        'SetFloatingObjectThroughTextWrapTypeItem1
        '
        Me.SetFloatingObjectThroughTextWrapTypeItem1.Id = 6
        Me.SetFloatingObjectThroughTextWrapTypeItem1.Name = "SetFloatingObjectThroughTextWrapTypeItem1"
        '
        'SetFloatingObjectTopAndBottomTextWrapTypeItem1
        '
        Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1.Id = 7
        Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1.Name = "SetFloatingObjectTopAndBottomTextWrapTypeItem1"
        '
        'SetFloatingObjectBehindTextWrapTypeItem1
        '
        Me.SetFloatingObjectBehindTextWrapTypeItem1.Id = 8
        Me.SetFloatingObjectBehindTextWrapTypeItem1.Name = "SetFloatingObjectBehindTextWrapTypeItem1"
        '
        'SetFloatingObjectInFrontOfTextWrapTypeItem1
        '
        Me.SetFloatingObjectInFrontOfTextWrapTypeItem1.Id = 9
        Me.SetFloatingObjectInFrontOfTextWrapTypeItem1.Name = "SetFloatingObjectInFrontOfTextWrapTypeItem1"
        '
        'ChangeFloatingObjectAlignmentItem1
        '
        Me.ChangeFloatingObjectAlignmentItem1.Id = 10
        Me.ChangeFloatingObjectAlignmentItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectTopLeftAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectTopCenterAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectTopRightAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectMiddleLeftAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectMiddleCenterAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectMiddleRightAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectBottomLeftAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectBottomCenterAlignmentItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetFloatingObjectBottomRightAlignmentItem1)})
        Me.ChangeFloatingObjectAlignmentItem1.Name = "ChangeFloatingObjectAlignmentItem1"
        '
        'SetFloatingObjectTopLeftAlignmentItem1
        '
        Me.SetFloatingObjectTopLeftAlignmentItem1.Id = 11
        Me.SetFloatingObjectTopLeftAlignmentItem1.Name = "SetFloatingObjectTopLeftAlignmentItem1"
        '
        'SetFloatingObjectTopCenterAlignmentItem1
        '
        Me.SetFloatingObjectTopCenterAlignmentItem1.Id = 12
        Me.SetFloatingObjectTopCenterAlignmentItem1.Name = "SetFloatingObjectTopCenterAlignmentItem1"
        '
        'SetFloatingObjectTopRightAlignmentItem1
        '
        Me.SetFloatingObjectTopRightAlignmentItem1.Id = 13
        Me.SetFloatingObjectTopRightAlignmentItem1.Name = "SetFloatingObjectTopRightAlignmentItem1"
        '
        'SetFloatingObjectMiddleLeftAlignmentItem1
        '
        Me.SetFloatingObjectMiddleLeftAlignmentItem1.Id = 14
        Me.SetFloatingObjectMiddleLeftAlignmentItem1.Name = "SetFloatingObjectMiddleLeftAlignmentItem1"
        '
        'SetFloatingObjectMiddleCenterAlignmentItem1
        '
        Me.SetFloatingObjectMiddleCenterAlignmentItem1.Id = 15
        Me.SetFloatingObjectMiddleCenterAlignmentItem1.Name = "SetFloatingObjectMiddleCenterAlignmentItem1"
        '
        'SetFloatingObjectMiddleRightAlignmentItem1
        '
        Me.SetFloatingObjectMiddleRightAlignmentItem1.Id = 16
        Me.SetFloatingObjectMiddleRightAlignmentItem1.Name = "SetFloatingObjectMiddleRightAlignmentItem1"
        '
        'SetFloatingObjectBottomLeftAlignmentItem1
        '
        Me.SetFloatingObjectBottomLeftAlignmentItem1.Id = 17
        Me.SetFloatingObjectBottomLeftAlignmentItem1.Name = "SetFloatingObjectBottomLeftAlignmentItem1"
        '
        'SetFloatingObjectBottomCenterAlignmentItem1
        '
        Me.SetFloatingObjectBottomCenterAlignmentItem1.Id = 18
        Me.SetFloatingObjectBottomCenterAlignmentItem1.Name = "SetFloatingObjectBottomCenterAlignmentItem1"
        '
        'SetFloatingObjectBottomRightAlignmentItem1
        '
        Me.SetFloatingObjectBottomRightAlignmentItem1.Id = 19
        Me.SetFloatingObjectBottomRightAlignmentItem1.Name = "SetFloatingObjectBottomRightAlignmentItem1"
        '
        'FloatingObjectBringForwardSubItem1
        '
        Me.FloatingObjectBringForwardSubItem1.Id = 20
        Me.FloatingObjectBringForwardSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectBringForwardItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectBringToFrontItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectBringInFrontOfTextItem1)})
        Me.FloatingObjectBringForwardSubItem1.Name = "FloatingObjectBringForwardSubItem1"
        '
        'FloatingObjectBringForwardItem1
        '
        Me.FloatingObjectBringForwardItem1.Id = 21
        Me.FloatingObjectBringForwardItem1.Name = "FloatingObjectBringForwardItem1"
        '
        'FloatingObjectBringToFrontItem1
        '
        Me.FloatingObjectBringToFrontItem1.Id = 22
        Me.FloatingObjectBringToFrontItem1.Name = "FloatingObjectBringToFrontItem1"
        '
        'FloatingObjectBringInFrontOfTextItem1
        '
        Me.FloatingObjectBringInFrontOfTextItem1.Id = 23
        Me.FloatingObjectBringInFrontOfTextItem1.Name = "FloatingObjectBringInFrontOfTextItem1"
        '
        'FloatingObjectSendBackwardSubItem1
        '
        Me.FloatingObjectSendBackwardSubItem1.Id = 24
        Me.FloatingObjectSendBackwardSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectSendBackwardItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectSendToBackItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.FloatingObjectSendBehindTextItem1)})
        Me.FloatingObjectSendBackwardSubItem1.Name = "FloatingObjectSendBackwardSubItem1"
        '
        'FloatingObjectSendBackwardItem1
        '
        Me.FloatingObjectSendBackwardItem1.Id = 25
        Me.FloatingObjectSendBackwardItem1.Name = "FloatingObjectSendBackwardItem1"
        '
        'FloatingObjectSendToBackItem1
        '
        Me.FloatingObjectSendToBackItem1.Id = 26
        Me.FloatingObjectSendToBackItem1.Name = "FloatingObjectSendToBackItem1"
        '
        'FloatingObjectSendBehindTextItem1
        '
        Me.FloatingObjectSendBehindTextItem1.Id = 27
        Me.FloatingObjectSendBehindTextItem1.Name = "FloatingObjectSendBehindTextItem1"
        '
        'UndoItem1
        '
        Me.UndoItem1.Id = 78
        Me.UndoItem1.Name = "UndoItem1"
        '
        'RedoItem1
        '
        Me.RedoItem1.Id = 79
        Me.RedoItem1.Name = "RedoItem1"
        '
        'FileNewItem1
        '
        Me.FileNewItem1.Id = 80
        Me.FileNewItem1.Name = "FileNewItem1"
        '
        'FileOpenItem1
        '
        Me.FileOpenItem1.Id = 81
        Me.FileOpenItem1.Name = "FileOpenItem1"
        '
        'FileSaveItem1
        '
        Me.FileSaveItem1.Id = 82
        Me.FileSaveItem1.Name = "FileSaveItem1"
        '
        'FileSaveAsItem1
        '
        Me.FileSaveAsItem1.Id = 83
        Me.FileSaveAsItem1.Name = "FileSaveAsItem1"
        '
        'QuickPrintItem1
        '
        Me.QuickPrintItem1.Id = 84
        Me.QuickPrintItem1.Name = "QuickPrintItem1"
        '
        'PrintItem1
        '
        Me.PrintItem1.Id = 85
        Me.PrintItem1.Name = "PrintItem1"
        '
        'PrintPreviewItem1
        '
        Me.PrintPreviewItem1.Id = 86
        Me.PrintPreviewItem1.Name = "PrintPreviewItem1"
        '
        'PasteSpecialItem1
        '
        Me.PasteSpecialItem1.Id = 33
        Me.PasteSpecialItem1.Name = "PasteSpecialItem1"
        '
        'ToggleFontDoubleUnderlineItem1
        '
        Me.ToggleFontDoubleUnderlineItem1.Id = 40
        Me.ToggleFontDoubleUnderlineItem1.Name = "ToggleFontDoubleUnderlineItem1"
        '
        'ToggleFontDoubleStrikeoutItem1
        '
        Me.ToggleFontDoubleStrikeoutItem1.Id = 42
        Me.ToggleFontDoubleStrikeoutItem1.Name = "ToggleFontDoubleStrikeoutItem1"
        '
        'ToggleFontSuperscriptItem1
        '
        Me.ToggleFontSuperscriptItem1.Id = 43
        Me.ToggleFontSuperscriptItem1.Name = "ToggleFontSuperscriptItem1"
        '
        'ToggleFontSubscriptItem1
        '
        Me.ToggleFontSubscriptItem1.Id = 44
        Me.ToggleFontSubscriptItem1.Name = "ToggleFontSubscriptItem1"
        '
        'ChangeFontBackColorItem1
        '
        Me.ChangeFontBackColorItem1.Id = 46
        Me.ChangeFontBackColorItem1.Name = "ChangeFontBackColorItem1"
        '
        'ChangeTextCaseItem1
        '
        Me.ChangeTextCaseItem1.Id = 47
        Me.ChangeTextCaseItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.MakeTextUpperCaseItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.MakeTextLowerCaseItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.CapitalizeEachWordCaseItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ToggleTextCaseItem1)})
        Me.ChangeTextCaseItem1.Name = "ChangeTextCaseItem1"
        '
        'MakeTextUpperCaseItem1
        '
        Me.MakeTextUpperCaseItem1.Id = 48
        Me.MakeTextUpperCaseItem1.Name = "MakeTextUpperCaseItem1"
        '
        'MakeTextLowerCaseItem1
        '
        Me.MakeTextLowerCaseItem1.Id = 49
        Me.MakeTextLowerCaseItem1.Name = "MakeTextLowerCaseItem1"
        '
        'CapitalizeEachWordCaseItem1
        '
        Me.CapitalizeEachWordCaseItem1.Id = 50
        Me.CapitalizeEachWordCaseItem1.Name = "CapitalizeEachWordCaseItem1"
        '
        'ToggleTextCaseItem1
        '
        Me.ToggleTextCaseItem1.Id = 51
        Me.ToggleTextCaseItem1.Name = "ToggleTextCaseItem1"
        '
        'ClearFormattingItem1
        '
        Me.ClearFormattingItem1.Id = 52
        Me.ClearFormattingItem1.Name = "ClearFormattingItem1"
        '
        'ShowFontFormItem1
        '
        Me.ShowFontFormItem1.Id = 53
        Me.ShowFontFormItem1.Name = "ShowFontFormItem1"
        '
        'DecreaseIndentItem1
        '
        Me.DecreaseIndentItem1.Id = 57
        Me.DecreaseIndentItem1.Name = "DecreaseIndentItem1"
        '
        'IncreaseIndentItem1
        '
        Me.IncreaseIndentItem1.Id = 58
        Me.IncreaseIndentItem1.Name = "IncreaseIndentItem1"
        '
        'ToggleShowWhitespaceItem1
        '
        Me.ToggleShowWhitespaceItem1.Id = 63
        Me.ToggleShowWhitespaceItem1.Name = "ToggleShowWhitespaceItem1"
        '
        'ChangeParagraphLineSpacingItem1
        '
        Me.ChangeParagraphLineSpacingItem1.Id = 64
        Me.ChangeParagraphLineSpacingItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SetSingleParagraphSpacingItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetSesquialteralParagraphSpacingItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SetDoubleParagraphSpacingItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowLineSpacingFormItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.AddSpacingBeforeParagraphItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.RemoveSpacingBeforeParagraphItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.AddSpacingAfterParagraphItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.RemoveSpacingAfterParagraphItem1)})
        Me.ChangeParagraphLineSpacingItem1.Name = "ChangeParagraphLineSpacingItem1"
        '
        'SetSingleParagraphSpacingItem1
        '
        Me.SetSingleParagraphSpacingItem1.Id = 65
        Me.SetSingleParagraphSpacingItem1.Name = "SetSingleParagraphSpacingItem1"
        '
        'SetSesquialteralParagraphSpacingItem1
        '
        Me.SetSesquialteralParagraphSpacingItem1.Id = 66
        Me.SetSesquialteralParagraphSpacingItem1.Name = "SetSesquialteralParagraphSpacingItem1"
        '
        'SetDoubleParagraphSpacingItem1
        '
        Me.SetDoubleParagraphSpacingItem1.Id = 67
        Me.SetDoubleParagraphSpacingItem1.Name = "SetDoubleParagraphSpacingItem1"
        '
        'ShowLineSpacingFormItem1
        '
        Me.ShowLineSpacingFormItem1.Id = 68
        Me.ShowLineSpacingFormItem1.Name = "ShowLineSpacingFormItem1"
        '
        'AddSpacingBeforeParagraphItem1
        '
        Me.AddSpacingBeforeParagraphItem1.Id = 69
        Me.AddSpacingBeforeParagraphItem1.Name = "AddSpacingBeforeParagraphItem1"
        '
        'RemoveSpacingBeforeParagraphItem1
        '
        Me.RemoveSpacingBeforeParagraphItem1.Id = 70
        Me.RemoveSpacingBeforeParagraphItem1.Name = "RemoveSpacingBeforeParagraphItem1"
        '
        'AddSpacingAfterParagraphItem1
        '
        Me.AddSpacingAfterParagraphItem1.Id = 71
        Me.AddSpacingAfterParagraphItem1.Name = "AddSpacingAfterParagraphItem1"
        '
        'RemoveSpacingAfterParagraphItem1
        '
        Me.RemoveSpacingAfterParagraphItem1.Id = 72
        Me.RemoveSpacingAfterParagraphItem1.Name = "RemoveSpacingAfterParagraphItem1"
        '
        'ChangeParagraphBackColorItem1
        '
        Me.ChangeParagraphBackColorItem1.Id = 73
        Me.ChangeParagraphBackColorItem1.Name = "ChangeParagraphBackColorItem1"
        '
        'ShowParagraphFormItem1
        '
        Me.ShowParagraphFormItem1.Id = 74
        Me.ShowParagraphFormItem1.Name = "ShowParagraphFormItem1"
        '
        'ChangeStyleItem1
        '
        Me.ChangeStyleItem1.Edit = Me.RepositoryItemRichEditStyleEdit1
        resources.ApplyResources(Me.ChangeStyleItem1, "ChangeStyleItem1")
        Me.ChangeStyleItem1.Id = 29
        Me.ChangeStyleItem1.Name = "ChangeStyleItem1"
        '
        'RepositoryItemRichEditStyleEdit1
        '
        resources.ApplyResources(Me.RepositoryItemRichEditStyleEdit1, "RepositoryItemRichEditStyleEdit1")
        Me.RepositoryItemRichEditStyleEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemRichEditStyleEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemRichEditStyleEdit1.Control = Me.rcmessage
        Me.RepositoryItemRichEditStyleEdit1.Name = "RepositoryItemRichEditStyleEdit1"
        '
        'ShowEditStyleFormItem1
        '
        Me.ShowEditStyleFormItem1.Id = 75
        Me.ShowEditStyleFormItem1.Name = "ShowEditStyleFormItem1"
        '
        'FindItem1
        '
        Me.FindItem1.Id = 76
        Me.FindItem1.Name = "FindItem1"
        '
        'ReplaceItem1
        '
        Me.ReplaceItem1.Id = 77
        Me.ReplaceItem1.Name = "ReplaceItem1"
        '
        'InsertPageBreakItem21
        '
        Me.InsertPageBreakItem21.Id = 87
        Me.InsertPageBreakItem21.Name = "InsertPageBreakItem21"
        '
        'InsertTableItem1
        '
        Me.InsertTableItem1.Id = 88
        Me.InsertTableItem1.Name = "InsertTableItem1"
        '
        'InsertPictureItem1
        '
        Me.InsertPictureItem1.Id = 89
        Me.InsertPictureItem1.Name = "InsertPictureItem1"
        '
        'InsertFloatingPictureItem1
        '
        Me.InsertFloatingPictureItem1.Id = 90
        Me.InsertFloatingPictureItem1.Name = "InsertFloatingPictureItem1"
        '
        'InsertBookmarkItem1
        '
        Me.InsertBookmarkItem1.Id = 91
        Me.InsertBookmarkItem1.Name = "InsertBookmarkItem1"
        '
        'InsertHyperlinkItem1
        '
        Me.InsertHyperlinkItem1.Id = 92
        Me.InsertHyperlinkItem1.Name = "InsertHyperlinkItem1"
        '
        'EditPageHeaderItem1
        '
        Me.EditPageHeaderItem1.Id = 93
        Me.EditPageHeaderItem1.Name = "EditPageHeaderItem1"
        '
        'EditPageFooterItem1
        '
        Me.EditPageFooterItem1.Id = 94
        Me.EditPageFooterItem1.Name = "EditPageFooterItem1"
        '
        'InsertPageNumberItem1
        '
        Me.InsertPageNumberItem1.Id = 95
        Me.InsertPageNumberItem1.Name = "InsertPageNumberItem1"
        '
        'InsertPageCountItem1
        '
        Me.InsertPageCountItem1.Id = 96
        Me.InsertPageCountItem1.Name = "InsertPageCountItem1"
        '
        'InsertTextBoxItem1
        '
        Me.InsertTextBoxItem1.Id = 97
        Me.InsertTextBoxItem1.Name = "InsertTextBoxItem1"
        '
        'InsertSymbolItem1
        '
        Me.InsertSymbolItem1.Id = 98
        Me.InsertSymbolItem1.Name = "InsertSymbolItem1"
        '
        'txtSub
        '
        resources.ApplyResources(Me.txtSub, "txtSub")
        Me.txtSub.Name = "txtSub"
        '
        'DvAttachment1
        '
        resources.ApplyResources(Me.DvAttachment1, "DvAttachment1")
        Me.DvAttachment1.AllowDelete = False
        Me.DvAttachment1.ConnectionString = ""
        Me.DvAttachment1.ControlUseAt = dvAttachment.dvAttachment.UseAt.True
        Me.DvAttachment1.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DvAttachment1.InstanceID = 0
        Me.DvAttachment1.IsAllowExternalUser = False
        Me.DvAttachment1.IsAllowReadOnlyUser = False
        Me.DvAttachment1.IsTriggeredByUser = False
        Me.DvAttachment1.Name = "DvAttachment1"
        Me.DvAttachment1.ShowDynamicIndexUser = True
        Me.DvAttachment1.ShowItemBorder = True
        Me.DvAttachment1.ShowItemList = True
        Me.DvAttachment1.ShowLinkButton = True
        Me.DvAttachment1.ShowOnlyInitiator = False
        Me.DvAttachment1.ShowSelectAll = False
        Me.DvAttachment1.ShowWorkflowUser = True
        Me.DvAttachment1.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Upload
        Me.DvAttachment1.UserID = Nothing
        Me.DvAttachment1.WorkflowID = ""
        '
        'TknBcc
        '
        resources.ApplyResources(Me.TknBcc, "TknBcc")
        Me.TknBcc.Name = "TknBcc"
        Me.TknBcc.Properties.EditMode = DevExpress.XtraEditors.TokenEditMode.Manual
        Me.TknBcc.Properties.Separators.AddRange(New String() {",", "♠", ";"})
        Me.TknBcc.ToolTipController = Me.ToolTipController1
        '
        'TknTo
        '
        resources.ApplyResources(Me.TknTo, "TknTo")
        Me.TknTo.Name = "TknTo"
        Me.TknTo.Properties.EditMode = DevExpress.XtraEditors.TokenEditMode.Manual
        Me.TknTo.Properties.Separators.AddRange(New String() {",", "♠", ";"})
        Me.TknTo.ToolTipController = Me.ToolTipController1
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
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
        'btnSend
        '
        resources.ApplyResources(Me.btnSend, "btnSend")
        Me.btnSend.Name = "btnSend"
        '
        'btncancel
        '
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Name = "btncancel"
        '
        'RichEditBarController1
        '
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFloatingObjectFillColorItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFloatingObjectOutlineColorItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFloatingObjectOutlineWeightItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFloatingObjectTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectSquareTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectTightTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectThroughTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectTopAndBottomTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectBehindTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectInFrontOfTextWrapTypeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFloatingObjectAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectTopLeftAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectTopCenterAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectTopRightAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectMiddleLeftAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectMiddleCenterAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectMiddleRightAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectBottomLeftAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectBottomCenterAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetFloatingObjectBottomRightAlignmentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectBringForwardSubItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectBringForwardItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectBringToFrontItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectBringInFrontOfTextItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectSendBackwardSubItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectSendBackwardItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectSendToBackItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FloatingObjectSendBehindTextItem1)
        Me.RichEditBarController1.BarItems.Add(Me.UndoItem1)
        Me.RichEditBarController1.BarItems.Add(Me.RedoItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FileNewItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FileOpenItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FileSaveItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FileSaveAsItem1)
        Me.RichEditBarController1.BarItems.Add(Me.QuickPrintItem1)
        Me.RichEditBarController1.BarItems.Add(Me.PrintItem1)
        Me.RichEditBarController1.BarItems.Add(Me.PrintPreviewItem1)
        Me.RichEditBarController1.BarItems.Add(Me.PasteItem1)
        Me.RichEditBarController1.BarItems.Add(Me.CutItem1)
        Me.RichEditBarController1.BarItems.Add(Me.CopyItem1)
        Me.RichEditBarController1.BarItems.Add(Me.PasteSpecialItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFontNameItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFontSizeItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FontSizeIncreaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FontSizeDecreaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontBoldItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontItalicItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontUnderlineItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontDoubleUnderlineItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontStrikeoutItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontDoubleStrikeoutItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontSuperscriptItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleFontSubscriptItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFontColorItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeFontBackColorItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeTextCaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.MakeTextUpperCaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.MakeTextLowerCaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.CapitalizeEachWordCaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleTextCaseItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ClearFormattingItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ShowFontFormItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleBulletedListItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleNumberingListItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleMultiLevelListItem1)
        Me.RichEditBarController1.BarItems.Add(Me.DecreaseIndentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.IncreaseIndentItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleParagraphAlignmentLeftItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleParagraphAlignmentCenterItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleParagraphAlignmentRightItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleParagraphAlignmentJustifyItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ToggleShowWhitespaceItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeParagraphLineSpacingItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetSingleParagraphSpacingItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetSesquialteralParagraphSpacingItem1)
        Me.RichEditBarController1.BarItems.Add(Me.SetDoubleParagraphSpacingItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ShowLineSpacingFormItem1)
        Me.RichEditBarController1.BarItems.Add(Me.AddSpacingBeforeParagraphItem1)
        Me.RichEditBarController1.BarItems.Add(Me.RemoveSpacingBeforeParagraphItem1)
        Me.RichEditBarController1.BarItems.Add(Me.AddSpacingAfterParagraphItem1)
        Me.RichEditBarController1.BarItems.Add(Me.RemoveSpacingAfterParagraphItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeParagraphBackColorItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ShowParagraphFormItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ChangeStyleItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ShowEditStyleFormItem1)
        Me.RichEditBarController1.BarItems.Add(Me.FindItem1)
        Me.RichEditBarController1.BarItems.Add(Me.ReplaceItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertPageBreakItem21)
        Me.RichEditBarController1.BarItems.Add(Me.InsertTableItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertPictureItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertFloatingPictureItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertBookmarkItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertHyperlinkItem1)
        Me.RichEditBarController1.BarItems.Add(Me.EditPageHeaderItem1)
        Me.RichEditBarController1.BarItems.Add(Me.EditPageFooterItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertPageNumberItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertPageCountItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertTextBoxItem1)
        Me.RichEditBarController1.BarItems.Add(Me.InsertSymbolItem1)
        Me.RichEditBarController1.Control = Me.rcmessage
        '
        'frmEmailTemplate_Client
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btncancel
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "frmEmailTemplate_Client"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemFontEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichEditFontSizeEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemFloatingObjectOutlineWeight1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRichEditStyleEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TknBcc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TknTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RichEditBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
