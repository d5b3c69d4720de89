Imports MelraNexApp
Imports CustomFieldsCtrl.CustomFieldsClass
Imports networkComponents
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports PDFXEDITLib
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Tile
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Svg
Imports SautinSoft
Imports System.Drawing.Imaging



Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim BreadCrumbNode2 As DevExpress.XtraEditors.BreadCrumbNode = New DevExpress.XtraEditors.BreadCrumbNode()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject11 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject12 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.pnlPrevNext.Appearance.BackColor2 = CType(resources.GetObject("pnlPrevNext.Appearance.BackColor2"), System.Drawing.Color)
        Me.pnlPrevNext.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlPrevNext.Appearance.Options.UseBackColor = True
        Me.pnlPrevNext.Appearance.Options.UseBorderColor = True
        Me.pnlPrevNext.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlPrevNext.Controls.Add(Me.cmdPrevPg)
        Me.pnlPrevNext.Controls.Add(Me.cmdNextPg)
        Me.pnlPrevNext.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlPrevNext.Name = "pnlPrevNext"
        '
        'cmdPrevPg
        '
        Me.cmdPrevPg.Appearance.Font = CType(resources.GetObject("cmdPrevPg.Appearance.Font"), System.Drawing.Font)
        Me.cmdPrevPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdPrevPg.Appearance.Options.UseFont = True
        Me.cmdPrevPg.Appearance.Options.UseForeColor = True
        Me.cmdPrevPg.Appearance.Options.UseTextOptions = True
        Me.cmdPrevPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdPrevPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdPrevPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        resources.ApplyResources(Me.cmdPrevPg, "cmdPrevPg")
        Me.cmdPrevPg.ImageOptions.Image = CType(resources.GetObject("cmdPrevPg.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdPrevPg.Name = "cmdPrevPg"
        '
        'cmdNextPg
        '
        Me.cmdNextPg.Appearance.Font = CType(resources.GetObject("cmdNextPg.Appearance.Font"), System.Drawing.Font)
        Me.cmdNextPg.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdNextPg.Appearance.Options.UseFont = True
        Me.cmdNextPg.Appearance.Options.UseForeColor = True
        Me.cmdNextPg.Appearance.Options.UseTextOptions = True
        Me.cmdNextPg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNextPg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNextPg.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        resources.ApplyResources(Me.cmdNextPg, "cmdNextPg")
        Me.cmdNextPg.ImageOptions.Image = CType(resources.GetObject("cmdNextPg.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdNextPg.Name = "cmdNextPg"
        '
        'pnlImagePreview
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlImagePreview, CType(resources.GetObject("pnlImagePreview.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.pnlImagePreview, "pnlImagePreview")
        Me.pnlImagePreview.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlImagePreview.Appearance.Options.UseBackColor = True
        Me.pnlImagePreview.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlImagePreview.Controls.Add(Me.cmdOpenFile)
        Me.pnlImagePreview.Name = "pnlImagePreview"
        '
        'cmdOpenFile
        '
        Me.cmdOpenFile.Appearance.Font = CType(resources.GetObject("cmdOpenFile.Appearance.Font"), System.Drawing.Font)
        Me.cmdOpenFile.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdOpenFile.Appearance.Options.UseFont = True
        Me.cmdOpenFile.Appearance.Options.UseForeColor = True
        Me.cmdOpenFile.Appearance.Options.UseTextOptions = True
        Me.cmdOpenFile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdOpenFile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdOpenFile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmdOpenFile.ImageOptions.Image = CType(resources.GetObject("cmdOpenFile.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdOpenFile, "cmdOpenFile")
        Me.cmdOpenFile.Name = "cmdOpenFile"
        '
        'pictbtmpanel
        '
        Me.pictbtmpanel.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.pictbtmpanel, "pictbtmpanel")
        Me.pictbtmpanel.Name = "pictbtmpanel"
        Me.pictbtmpanel.Properties.AllowFocused = False
        Me.pictbtmpanel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictbtmpanel.Properties.Appearance.Options.UseBackColor = True
        Me.pictbtmpanel.Properties.NullText = resources.GetString("pictbtmpanel.Properties.NullText")
        Me.pictbtmpanel.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.pictbtmpanel.Properties.ShowMenu = False
        Me.pictbtmpanel.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'tpVersion
        '
        Me.tpVersion.Controls.Add(Me.gdVersion)
        Me.tpVersion.Name = "tpVersion"
        resources.ApplyResources(Me.tpVersion, "tpVersion")
        '
        'gdVersion
        '
        resources.ApplyResources(Me.gdVersion, "gdVersion")
        Me.gdVersion.MainView = Me.gvVersion
        Me.gdVersion.Name = "gdVersion"
        Me.gdVersion.ToolTipController = Me.ToolTipTreeTop
        Me.gdVersion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvVersion})
        '
        'gvVersion
        '
        Me.gvVersion.Appearance.Row.Options.UseTextOptions = True
        Me.gvVersion.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvVersion.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvVersion.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvVersion.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvVersion.GridControl = Me.gdVersion
        Me.gvVersion.Name = "gvVersion"
        Me.gvVersion.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvVersion.OptionsBehavior.Editable = False
        Me.gvVersion.OptionsCustomization.AllowColumnMoving = False
        Me.gvVersion.OptionsCustomization.AllowFilter = False
        Me.gvVersion.OptionsMenu.EnableColumnMenu = False
        Me.gvVersion.OptionsMenu.EnableFooterMenu = False
        Me.gvVersion.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvVersion.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvVersion.OptionsView.ColumnAutoWidth = False
        Me.gvVersion.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvVersion.OptionsView.ShowGroupPanel = False
        Me.gvVersion.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvVersion.OptionsView.ShowIndicator = False
        Me.gvVersion.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tpRelation
        '
        Me.tpRelation.Controls.Add(Me.gdRelation)
        Me.tpRelation.Name = "tpRelation"
        resources.ApplyResources(Me.tpRelation, "tpRelation")
        '
        'gdRelation
        '
        resources.ApplyResources(Me.gdRelation, "gdRelation")
        Me.gdRelation.MainView = Me.gvRelation
        Me.gdRelation.Name = "gdRelation"
        Me.gdRelation.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRelation})
        '
        'gvRelation
        '
        Me.gvRelation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvRelation.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRelation.GridControl = Me.gdRelation
        Me.gvRelation.Name = "gvRelation"
        Me.gvRelation.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvRelation.OptionsBehavior.Editable = False
        Me.gvRelation.OptionsCustomization.AllowColumnMoving = False
        Me.gvRelation.OptionsCustomization.AllowFilter = False
        Me.gvRelation.OptionsMenu.EnableColumnMenu = False
        Me.gvRelation.OptionsMenu.EnableFooterMenu = False
        Me.gvRelation.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRelation.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRelation.OptionsView.ColumnAutoWidth = False
        Me.gvRelation.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRelation.OptionsView.ShowGroupPanel = False
        Me.gvRelation.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvRelation.OptionsView.ShowIndicator = False
        Me.gvRelation.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tpSecurity
        '
        Me.tpSecurity.Controls.Add(Me.gdRight)
        Me.tpSecurity.Name = "tpSecurity"
        resources.ApplyResources(Me.tpSecurity, "tpSecurity")
        '
        'gdRight
        '
        resources.ApplyResources(Me.gdRight, "gdRight")
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        '
        'gvRight
        '
        Me.gvRight.Appearance.Row.Options.UseTextOptions = True
        Me.gvRight.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvRight.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvRight.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvRight.OptionsBehavior.Editable = False
        Me.gvRight.OptionsCustomization.AllowColumnMoving = False
        Me.gvRight.OptionsCustomization.AllowFilter = False
        Me.gvRight.OptionsMenu.EnableColumnMenu = False
        Me.gvRight.OptionsMenu.EnableFooterMenu = False
        Me.gvRight.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRight.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRight.OptionsView.ColumnAutoWidth = False
        Me.gvRight.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tpAuditTrail
        '
        Me.tpAuditTrail.Controls.Add(Me.gdAudittrail)
        Me.tpAuditTrail.Name = "tpAuditTrail"
        resources.ApplyResources(Me.tpAuditTrail, "tpAuditTrail")
        '
        'gdAudittrail
        '
        resources.ApplyResources(Me.gdAudittrail, "gdAudittrail")
        Me.gdAudittrail.MainView = Me.gvAuditTrail
        Me.gdAudittrail.Name = "gdAudittrail"
        Me.gdAudittrail.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAuditTrail})
        '
        'gvAuditTrail
        '
        Me.gvAuditTrail.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvAuditTrail.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAuditTrail.GridControl = Me.gdAudittrail
        Me.gvAuditTrail.Name = "gvAuditTrail"
        Me.gvAuditTrail.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAuditTrail.OptionsBehavior.Editable = False
        Me.gvAuditTrail.OptionsCustomization.AllowColumnMoving = False
        Me.gvAuditTrail.OptionsCustomization.AllowFilter = False
        Me.gvAuditTrail.OptionsMenu.EnableColumnMenu = False
        Me.gvAuditTrail.OptionsMenu.EnableFooterMenu = False
        Me.gvAuditTrail.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAuditTrail.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAuditTrail.OptionsView.ColumnAutoWidth = False
        Me.gvAuditTrail.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAuditTrail.OptionsView.ShowGroupPanel = False
        Me.gvAuditTrail.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAuditTrail.OptionsView.ShowIndicator = False
        Me.gvAuditTrail.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tpShortcuts
        '
        Me.tpShortcuts.Controls.Add(Me.grpShortcut)
        Me.tpShortcuts.Name = "tpShortcuts"
        resources.ApplyResources(Me.tpShortcuts, "tpShortcuts")
        '
        'grpShortcut
        '
        Me.grpShortcut.AppearanceCaption.Font = CType(resources.GetObject("grpShortcut.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpShortcut.AppearanceCaption.Options.UseFont = True
        Me.grpShortcut.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpShortcut.Controls.Add(Me.gdShortcuts)
        resources.ApplyResources(Me.grpShortcut, "grpShortcut")
        Me.grpShortcut.Name = "grpShortcut"
        Me.grpShortcut.ShowCaption = False
        Me.grpShortcut.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'gdShortcuts
        '
        resources.ApplyResources(Me.gdShortcuts, "gdShortcuts")
        Me.gdShortcuts.MainView = Me.gvShortcuts
        Me.gdShortcuts.Name = "gdShortcuts"
        Me.gdShortcuts.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvShortcuts})
        '
        'gvShortcuts
        '
        Me.gvShortcuts.Appearance.Row.Options.UseTextOptions = True
        Me.gvShortcuts.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gvShortcuts.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvShortcuts.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvShortcuts.GridControl = Me.gdShortcuts
        Me.gvShortcuts.Name = "gvShortcuts"
        Me.gvShortcuts.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvShortcuts.OptionsBehavior.Editable = False
        Me.gvShortcuts.OptionsCustomization.AllowColumnMoving = False
        Me.gvShortcuts.OptionsCustomization.AllowFilter = False
        Me.gvShortcuts.OptionsMenu.EnableColumnMenu = False
        Me.gvShortcuts.OptionsMenu.EnableFooterMenu = False
        Me.gvShortcuts.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvShortcuts.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvShortcuts.OptionsView.ColumnAutoWidth = False
        Me.gvShortcuts.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvShortcuts.OptionsView.ShowGroupPanel = False
        Me.gvShortcuts.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvShortcuts.OptionsView.ShowIndicator = False
        Me.gvShortcuts.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tpRetention
        '
        Me.tpRetention.Controls.Add(Me.scrollRetention)
        Me.tpRetention.Controls.Add(Me.CustomFieldsMain)
        Me.tpRetention.Name = "tpRetention"
        Me.tpRetention.PageVisible = False
        resources.ApplyResources(Me.tpRetention, "tpRetention")
        Me.tpRetention.Tag = "RN"
        '
        'scrollRetention
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.scrollRetention, CType(resources.GetObject("scrollRetention.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.scrollRetention.Controls.Add(Me.lblTitle)
        Me.scrollRetention.Controls.Add(Me.lblRTNVolumeValue)
        Me.scrollRetention.Controls.Add(Me.lblRecDesc)
        Me.scrollRetention.Controls.Add(Me.lblHoldReason)
        Me.scrollRetention.Controls.Add(Me.lblRTNVolume)
        Me.scrollRetention.Controls.Add(Me.lblRTNDuration)
        Me.scrollRetention.Controls.Add(Me.lblRTNDurationValue)
        Me.scrollRetention.Controls.Add(Me.lblRecSeriesDescValue)
        Me.scrollRetention.Controls.Add(Me.lblBasedate)
        Me.scrollRetention.Controls.Add(Me.lblDispDate)
        Me.scrollRetention.Controls.Add(Me.lblHoldReasonValue)
        Me.scrollRetention.Controls.Add(Me.lblBasedateVaule)
        Me.scrollRetention.Controls.Add(Me.lblDispDateValue)
        Me.scrollRetention.Controls.Add(Me.lblRecTitle)
        Me.scrollRetention.Controls.Add(Me.lblCheckOutTo)
        Me.scrollRetention.Controls.Add(Me.lblHoldTypeValue)
        Me.scrollRetention.Controls.Add(Me.lblRTNCOUser)
        Me.scrollRetention.Controls.Add(Me.lblHoldtype)
        resources.ApplyResources(Me.scrollRetention, "scrollRetention")
        Me.scrollRetention.Name = "scrollRetention"
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Appearance.Font = CType(resources.GetObject("lblTitle.Appearance.Font"), System.Drawing.Font)
        Me.lblTitle.Appearance.Options.UseBackColor = True
        Me.lblTitle.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'lblRTNVolumeValue
        '
        Me.lblRTNVolumeValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRTNVolumeValue.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblRTNVolumeValue, "lblRTNVolumeValue")
        Me.lblRTNVolumeValue.Name = "lblRTNVolumeValue"
        '
        'lblRecDesc
        '
        Me.lblRecDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRecDesc.Appearance.Font = CType(resources.GetObject("lblRecDesc.Appearance.Font"), System.Drawing.Font)
        Me.lblRecDesc.Appearance.Options.UseBackColor = True
        Me.lblRecDesc.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblRecDesc, "lblRecDesc")
        Me.lblRecDesc.Name = "lblRecDesc"
        '
        'lblHoldReason
        '
        Me.lblHoldReason.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblHoldReason.Appearance.Font = CType(resources.GetObject("lblHoldReason.Appearance.Font"), System.Drawing.Font)
        Me.lblHoldReason.Appearance.Options.UseBackColor = True
        Me.lblHoldReason.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblHoldReason, "lblHoldReason")
        Me.lblHoldReason.Name = "lblHoldReason"
        '
        'lblRTNVolume
        '
        Me.lblRTNVolume.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRTNVolume.Appearance.Font = CType(resources.GetObject("lblRTNVolume.Appearance.Font"), System.Drawing.Font)
        Me.lblRTNVolume.Appearance.Options.UseBackColor = True
        Me.lblRTNVolume.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblRTNVolume, "lblRTNVolume")
        Me.lblRTNVolume.Name = "lblRTNVolume"
        '
        'lblRTNDuration
        '
        Me.lblRTNDuration.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRTNDuration.Appearance.Font = CType(resources.GetObject("lblRTNDuration.Appearance.Font"), System.Drawing.Font)
        Me.lblRTNDuration.Appearance.Options.UseBackColor = True
        Me.lblRTNDuration.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblRTNDuration, "lblRTNDuration")
        Me.lblRTNDuration.Name = "lblRTNDuration"
        '
        'lblRTNDurationValue
        '
        Me.lblRTNDurationValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRTNDurationValue.Appearance.Options.UseBackColor = True
        Me.lblRTNDurationValue.Appearance.Options.UseTextOptions = True
        Me.lblRTNDurationValue.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblRTNDurationValue, "lblRTNDurationValue")
        Me.lblRTNDurationValue.Name = "lblRTNDurationValue"
        '
        'lblRecSeriesDescValue
        '
        Me.lblRecSeriesDescValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRecSeriesDescValue.Appearance.Options.UseBackColor = True
        Me.lblRecSeriesDescValue.Appearance.Options.UseTextOptions = True
        Me.lblRecSeriesDescValue.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisWord
        Me.lblRecSeriesDescValue.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblRecSeriesDescValue.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblRecSeriesDescValue.AutoEllipsis = True
        resources.ApplyResources(Me.lblRecSeriesDescValue, "lblRecSeriesDescValue")
        Me.lblRecSeriesDescValue.Name = "lblRecSeriesDescValue"
        '
        'lblBasedate
        '
        Me.lblBasedate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBasedate.Appearance.Font = CType(resources.GetObject("lblBasedate.Appearance.Font"), System.Drawing.Font)
        Me.lblBasedate.Appearance.Options.UseBackColor = True
        Me.lblBasedate.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblBasedate, "lblBasedate")
        Me.lblBasedate.Name = "lblBasedate"
        '
        'lblDispDate
        '
        Me.lblDispDate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDispDate.Appearance.Font = CType(resources.GetObject("lblDispDate.Appearance.Font"), System.Drawing.Font)
        Me.lblDispDate.Appearance.Options.UseBackColor = True
        Me.lblDispDate.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblDispDate, "lblDispDate")
        Me.lblDispDate.Name = "lblDispDate"
        '
        'lblHoldReasonValue
        '
        Me.lblHoldReasonValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblHoldReasonValue.Appearance.Options.UseBackColor = True
        Me.lblHoldReasonValue.AutoEllipsis = True
        resources.ApplyResources(Me.lblHoldReasonValue, "lblHoldReasonValue")
        Me.lblHoldReasonValue.Name = "lblHoldReasonValue"
        '
        'lblBasedateVaule
        '
        Me.lblBasedateVaule.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBasedateVaule.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblBasedateVaule, "lblBasedateVaule")
        Me.lblBasedateVaule.Name = "lblBasedateVaule"
        '
        'lblDispDateValue
        '
        Me.lblDispDateValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDispDateValue.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblDispDateValue, "lblDispDateValue")
        Me.lblDispDateValue.Name = "lblDispDateValue"
        '
        'lblRecTitle
        '
        Me.lblRecTitle.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRecTitle.Appearance.Options.UseBackColor = True
        Me.lblRecTitle.Appearance.Options.UseTextOptions = True
        Me.lblRecTitle.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        resources.ApplyResources(Me.lblRecTitle, "lblRecTitle")
        Me.lblRecTitle.Name = "lblRecTitle"
        '
        'lblCheckOutTo
        '
        Me.lblCheckOutTo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckOutTo.Appearance.Font = CType(resources.GetObject("lblCheckOutTo.Appearance.Font"), System.Drawing.Font)
        Me.lblCheckOutTo.Appearance.Options.UseBackColor = True
        Me.lblCheckOutTo.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblCheckOutTo, "lblCheckOutTo")
        Me.lblCheckOutTo.Name = "lblCheckOutTo"
        '
        'lblHoldTypeValue
        '
        Me.lblHoldTypeValue.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblHoldTypeValue.Appearance.Options.UseBackColor = True
        Me.lblHoldTypeValue.Appearance.Options.UseTextOptions = True
        Me.lblHoldTypeValue.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        resources.ApplyResources(Me.lblHoldTypeValue, "lblHoldTypeValue")
        Me.lblHoldTypeValue.Name = "lblHoldTypeValue"
        '
        'lblRTNCOUser
        '
        Me.lblRTNCOUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRTNCOUser.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblRTNCOUser, "lblRTNCOUser")
        Me.lblRTNCOUser.Name = "lblRTNCOUser"
        '
        'lblHoldtype
        '
        Me.lblHoldtype.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblHoldtype.Appearance.Font = CType(resources.GetObject("lblHoldtype.Appearance.Font"), System.Drawing.Font)
        Me.lblHoldtype.Appearance.Options.UseBackColor = True
        Me.lblHoldtype.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblHoldtype, "lblHoldtype")
        Me.lblHoldtype.Name = "lblHoldtype"
        '
        'pnlSharedSpace
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlSharedSpace, CType(resources.GetObject("pnlSharedSpace.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlSharedSpace.Controls.Add(Me.StandaloneBarDockControlSharedSpace)
        Me.pnlSharedSpace.Controls.Add(Me.pnlBread)
        resources.ApplyResources(Me.pnlSharedSpace, "pnlSharedSpace")
        Me.pnlSharedSpace.Name = "pnlSharedSpace"
        '
        'pnlBread
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlBread, CType(resources.GetObject("pnlBread.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlBread.Controls.Add(Me.brdSharedSpace)
        resources.ApplyResources(Me.pnlBread, "pnlBread")
        Me.pnlBread.Name = "pnlBread"
        '
        'brdSharedSpace
        '
        resources.ApplyResources(Me.brdSharedSpace, "brdSharedSpace")
        Me.brdSharedSpace.MenuManager = Me.barMain
        Me.brdSharedSpace.Name = "brdSharedSpace"
        Me.brdSharedSpace.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.brdSharedSpace.Properties.Appearance.Options.UseBackColor = True
        Me.brdSharedSpace.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.brdSharedSpace.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("brdSharedSpace.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        BreadCrumbNode2.Caption = "Home"
        BreadCrumbNode2.Tag = "HOME"
        BreadCrumbNode2.Value = ""
        Me.brdSharedSpace.Properties.Nodes.AddRange(New DevExpress.XtraEditors.BreadCrumbNode() {BreadCrumbNode2})
        Me.brdSharedSpace.SelectedNode = BreadCrumbNode2
        '
        'tcmain
        '
        Me.tcmain.AllowDrop = True
        resources.ApplyResources(Me.tcmain, "tcmain")
        Me.tcmain.Name = "tcmain"
        Me.tcmain.ToolTipController = Me.searchTabTooltipctrl
        '
        'pnlCalendar
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlCalendar, CType(resources.GetObject("pnlCalendar.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlCalendar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCalendar.Controls.Add(Me.stdCalendar)
        resources.ApplyResources(Me.pnlCalendar, "pnlCalendar")
        Me.pnlCalendar.Name = "pnlCalendar"
        '
        'pnlWFtoolbar
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlWFtoolbar, CType(resources.GetObject("pnlWFtoolbar.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlWFtoolbar.Controls.Add(Me.Panel1)
        Me.pnlWFtoolbar.Controls.Add(Me.StandaloneBarDockControlReports)
        Me.pnlWFtoolbar.Controls.Add(Me.ctlWFTop)
        resources.ApplyResources(Me.pnlWFtoolbar, "pnlWFtoolbar")
        Me.pnlWFtoolbar.Name = "pnlWFtoolbar"
        '
        'Panel1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.Panel1, CType(resources.GetObject("Panel1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.Panel1.Controls.Add(Me.StandaloneBarDockPreview)
        Me.Panel1.Controls.Add(Me.wf_export)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'wf_export
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.wf_export, CType(resources.GetObject("wf_export.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.wf_export.columnsToPrint = Nothing
        Me.wf_export.ExpandAll = False
        Me.wf_export.ExportFileName = "WFList_Export"
        Me.wf_export.GrdPrint = Nothing
        resources.ApplyResources(Me.wf_export, "wf_export")
        Me.wf_export.Name = "wf_export"
        '
        'ctlWFTop
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.ctlWFTop, CType(resources.GetObject("ctlWFTop.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.ctlWFTop, "ctlWFTop")
        Me.ctlWFTop.Name = "ctlWFTop"
        '
        'pnlMain
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlMain, CType(resources.GetObject("pnlMain.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMain.Controls.Add(Me.pnlTab)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'DvWFHistoryClient
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DvWFHistoryClient, CType(resources.GetObject("DvWFHistoryClient.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.DvWFHistoryClient, "DvWFHistoryClient")
        Me.DvWFHistoryClient.ConnectionString = ""
        Me.DvWFHistoryClient.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Workflow
        Me.DvWFHistoryClient.ControlUseAt = dvWFHistory.dvWFHistory.UseAt.Status
        Me.DvWFHistoryClient.FileID = ""
        Me.DvWFHistoryClient.LogViewMode = dvWFHistory.ViewMode.User
        Me.DvWFHistoryClient.Name = "DvWFHistoryClient"
        Me.DvWFHistoryClient.UserID = ""
        '
        'pnSplitSearchFolder
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnSplitSearchFolder, CType(resources.GetObject("pnSplitSearchFolder.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnSplitSearchFolder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.pnSplitSearchFolder, "pnSplitSearchFolder")
        Me.pnSplitSearchFolder.Name = "pnSplitSearchFolder"
        '
        'pnlTreeTop
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTreeTop, CType(resources.GetObject("pnlTreeTop.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTreeTop.Controls.Add(Me.mruSrchFldr)
        Me.pnlTreeTop.Controls.Add(Me.TrvTop)
        resources.ApplyResources(Me.pnlTreeTop, "pnlTreeTop")
        Me.pnlTreeTop.Name = "pnlTreeTop"
        '
        'mruSrchFldr
        '
        resources.ApplyResources(Me.mruSrchFldr, "mruSrchFldr")
        Me.mruSrchFldr.Name = "mruSrchFldr"
        Me.mruSrchFldr.Properties.AllowRemoveMRUItems = False
        Me.mruSrchFldr.Properties.Appearance.Font = CType(resources.GetObject("mruSrchFldr.Properties.Appearance.Font"), System.Drawing.Font)
        Me.mruSrchFldr.Properties.Appearance.Options.UseFont = True
        Me.mruSrchFldr.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        EditorButtonImageOptions1.EnableTransparency = False
        resources.ApplyResources(EditorButtonImageOptions1, "EditorButtonImageOptions5")
        resources.ApplyResources(EditorButtonImageOptions4, "EditorButtonImageOptions8")
        Me.mruSrchFldr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons1"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons2"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons3"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons4"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("mruSrchFldr.Properties.Buttons6"), resources.GetString("mruSrchFldr.Properties.Buttons7"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons11"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons12"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons13"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons14"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons15"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("mruSrchFldr.Properties.Buttons16"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons17"), Object), CType(resources.GetObject("mruSrchFldr.Properties.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons19"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons20"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons21"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons22"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons23"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons24"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons25"), Boolean), EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, resources.GetString("mruSrchFldr.Properties.Buttons26"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons27"), Object), CType(resources.GetObject("mruSrchFldr.Properties.Buttons28"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons29"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons30"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons31"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons32"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons33"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons34"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons35"), Boolean), EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, resources.GetString("mruSrchFldr.Properties.Buttons36"), resources.GetString("mruSrchFldr.Properties.Buttons37"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons38"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons39"), DevExpress.Utils.ToolTipAnchor))})
        Me.mruSrchFldr.Properties.MaxItemCount = 10
        Me.mruSrchFldr.Properties.NullValuePrompt = resources.GetString("mruSrchFldr.Properties.NullValuePrompt")
        Me.mruSrchFldr.Properties.PopupSizeable = True
        '
        'TrvTop
        '
        Me.TrvTop.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.FNAME, Me.FPATH, Me.FOLID})
        resources.ApplyResources(Me.TrvTop, "TrvTop")
        Me.TrvTop.Name = "TrvTop"
        Me.TrvTop.OptionsBehavior.Editable = False
        Me.TrvTop.OptionsDragAndDrop.ExpandNodeOnDrag = False
        Me.TrvTop.OptionsFind.AllowIncrementalSearch = True
        Me.TrvTop.OptionsMenu.EnableColumnMenu = False
        Me.TrvTop.OptionsMenu.EnableFooterMenu = False
        Me.TrvTop.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TrvTop.OptionsView.ShowButtons = False
        Me.TrvTop.OptionsView.ShowHorzLines = False
        Me.TrvTop.OptionsView.ShowIndicator = False
        Me.TrvTop.OptionsView.ShowRoot = False
        Me.TrvTop.OptionsView.ShowVertLines = False
        Me.TrvTop.ToolTipController = Me.ToolTipTreeTop
        '
        'FNAME
        '
        resources.ApplyResources(Me.FNAME, "FNAME")
        Me.FNAME.FieldName = "Name"
        Me.FNAME.Name = "FNAME"
        Me.FNAME.OptionsColumn.AllowMove = False
        '
        'FPATH
        '
        resources.ApplyResources(Me.FPATH, "FPATH")
        Me.FPATH.FieldName = "FPATH"
        Me.FPATH.Name = "FPATH"
        Me.FPATH.OptionsColumn.AllowMove = False
        '
        'FOLID
        '
        resources.ApplyResources(Me.FOLID, "FOLID")
        Me.FOLID.FieldName = "FOLID"
        Me.FOLID.Name = "FOLID"
        Me.FOLID.OptionsColumn.AllowMove = False
        '
        'DockPanelProfile
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DockPanelProfile, CType(resources.GetObject("DockPanelProfile.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DockPanelProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DockPanelProfile.Controls.Add(Me.pnlProfile)
        resources.ApplyResources(Me.DockPanelProfile, "DockPanelProfile")
        Me.DockPanelProfile.Name = "DockPanelProfile"
        '
        'pnlProfile
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlProfile, CType(resources.GetObject("pnlProfile.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.pnlNotes)
        Me.pnlProfile.Controls.Add(Me.SplitFolderProf)
        Me.pnlProfile.Controls.Add(Me.grpFolderproperty)
        Me.pnlProfile.Controls.Add(Me.SpiltpropertyNotes)
        Me.pnlProfile.Controls.Add(Me.spiltNotesTasks)
        Me.pnlProfile.Controls.Add(Me.pnlProperty)
        Me.pnlProfile.Controls.Add(Me.pnlTask)
        resources.ApplyResources(Me.pnlProfile, "pnlProfile")
        Me.pnlProfile.Name = "pnlProfile"
        '
        'pnlNotes
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlNotes, CType(resources.GetObject("pnlNotes.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlNotes.Controls.Add(Me.DocNoteWindow)
        resources.ApplyResources(Me.pnlNotes, "pnlNotes")
        Me.pnlNotes.Name = "pnlNotes"
        '
        'DocNoteWindow
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DocNoteWindow, CType(resources.GetObject("DocNoteWindow.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.DocNoteWindow, "DocNoteWindow")
        Me.DocNoteWindow.EnableEditButton = True
        Me.DocNoteWindow.FileFolderId = "-1"
        Me.DocNoteWindow.IsMainForm = True
        Me.DocNoteWindow.Name = "DocNoteWindow"
        Me.DocNoteWindow.Notes = ""
        Me.DocNoteWindow.OWNERID = Nothing
        Me.DocNoteWindow.ScaleFactor = 1.0R
        Me.DocNoteWindow.SecurityID = Nothing
        '
        'SplitFolderProf
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.SplitFolderProf, CType(resources.GetObject("SplitFolderProf.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.SplitFolderProf, "SplitFolderProf")
        Me.SplitFolderProf.Name = "SplitFolderProf"
        Me.SplitFolderProf.TabStop = False
        '
        'grpFolderproperty
        '
        Me.grpFolderproperty.AppearanceCaption.Options.UseFont = True
        Me.grpFolderproperty.AppearanceCaption.Options.UseTextOptions = True
        Me.grpFolderproperty.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpFolderproperty.Controls.Add(Me.profpropFolderProp)
        resources.ApplyResources(Me.grpFolderproperty, "grpFolderproperty")
        Me.grpFolderproperty.Name = "grpFolderproperty"
        Me.grpFolderproperty.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'SpiltpropertyNotes
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.SpiltpropertyNotes, CType(resources.GetObject("SpiltpropertyNotes.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.SpiltpropertyNotes.Cursor = System.Windows.Forms.Cursors.HSplit
        resources.ApplyResources(Me.SpiltpropertyNotes, "SpiltpropertyNotes")
        Me.SpiltpropertyNotes.Name = "SpiltpropertyNotes"
        Me.SpiltpropertyNotes.TabStop = False
        '
        'spiltNotesTasks
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.spiltNotesTasks, CType(resources.GetObject("spiltNotesTasks.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.spiltNotesTasks, "spiltNotesTasks")
        Me.spiltNotesTasks.Name = "spiltNotesTasks"
        Me.spiltNotesTasks.TabStop = False
        '
        'pnlProperty
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlProperty, CType(resources.GetObject("pnlProperty.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlProperty.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProperty.Controls.Add(Me.grpProfile)
        resources.ApplyResources(Me.pnlProperty, "pnlProperty")
        Me.pnlProperty.Name = "pnlProperty"
        '
        'grpProfile
        '
        Me.grpProfile.AppearanceCaption.Options.UseFont = True
        Me.grpProfile.AppearanceCaption.Options.UseTextOptions = True
        Me.grpProfile.AppearanceCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpProfile.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.grpProfile.Controls.Add(Me.cmdcancelprof)
        Me.grpProfile.Controls.Add(Me.cmdsaveprof)
        Me.grpProfile.Controls.Add(Me.ProfPropRightPanel)
        Me.grpProfile.Controls.Add(Me.pnlDcomentProfiles)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'cmdcancelprof
        '
        resources.ApplyResources(Me.cmdcancelprof, "cmdcancelprof")
        Me.cmdcancelprof.ImageOptions.Image = CType(resources.GetObject("cmdcancelprof.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdcancelprof.Name = "cmdcancelprof"
        '
        'cmdsaveprof
        '
        resources.ApplyResources(Me.cmdsaveprof, "cmdsaveprof")
        Me.cmdsaveprof.ImageOptions.Image = CType(resources.GetObject("cmdsaveprof.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdsaveprof.Name = "cmdsaveprof"
        '
        'pnlDcomentProfiles
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlDcomentProfiles, CType(resources.GetObject("pnlDcomentProfiles.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.pnlDcomentProfiles, "pnlDcomentProfiles")
        Me.pnlDcomentProfiles.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDcomentProfiles.Appearance.Options.UseBackColor = True
        Me.pnlDcomentProfiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdEditProfile)
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdProfile)
        Me.pnlDcomentProfiles.Name = "pnlDcomentProfiles"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        Me.cmdEditProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditProfile.Appearance.BackColor2 = CType(resources.GetObject("cmdEditProfile.Appearance.BackColor2"), System.Drawing.Color)
    End Sub

#End Region

End Class
