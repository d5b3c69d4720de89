' Designer-generated part of a DevExpress form that builds a profile panel (lookup plus grid), a
' content-search panel (picture edit plus grid), three buttons and an And/Or popup menu driven by
' BarManager1. InitializeComponent wraps setup in BeginInit/EndInit and SuspendLayout/ResumeLayout
' so each control's properties apply as one batch. Enter triggers btnSearch and Escape triggers
' btncancel, which closes the dialog with Cancel. The fields after it are not set here and hold
' state for the rest of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProfileSearch
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose call, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed after the container, so its own cleanup runs last.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProfileSearch))
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lkpProfile = New DevExpress.XtraEditors.LookUpEdit()
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.imgProfProp = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnSaveRefineSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlContentSearch = New DevExpress.XtraEditors.PanelControl()
        Me.lblContentSearchMsg = New DevExpress.XtraEditors.PictureEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.gdContentSearch = New DevExpress.XtraGrid.GridControl()
        Me.gvContentSearch = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.popmnuConditions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popbtnAnd = New DevExpress.XtraBars.BarButtonItem()
        Me.popbtnOr = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlContentSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContentSearch.SuspendLayout()
        CType(Me.lblContentSearchMsg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdContentSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvContentSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popmnuConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlProfile
        '
        Me.pnlProfile.Controls.Add(Me.gdProfile)
        Me.pnlProfile.Controls.Add(Me.LabelControl1)
        Me.pnlProfile.Controls.Add(Me.lkpProfile)
        resources.ApplyResources(Me.pnlProfile, "pnlProfile")
        Me.pnlProfile.Name = "pnlProfile"
        '
        'gdProfile
        '
        resources.ApplyResources(Me.gdProfile, "gdProfile")
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gvProfile.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.gvProfile.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.gvProfile.OptionsMenu.ShowSplitItem = False
        Me.gvProfile.OptionsView.AllowHtmlDrawGroups = False
        Me.gvProfile.OptionsView.EnableAppearanceOddRow = True
        Me.gvProfile.OptionsView.ShowColumnHeaders = False
        Me.gvProfile.OptionsView.ShowDetailButtons = False
        Me.gvProfile.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvProfile.OptionsView.ShowIndicator = False
        Me.gvProfile.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvProfile.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'lkpProfile
        '
        resources.ApplyResources(Me.lkpProfile, "lkpProfile")
        Me.lkpProfile.Name = "lkpProfile"
        Me.lkpProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpProfile.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpProfile.Properties.NullText = resources.GetString("lkpProfile.Properties.NullText")
        Me.lkpProfile.Properties.ShowFooter = False
        Me.lkpProfile.Properties.ShowHeader = False
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Name = "btnSearch"
        '
        'btncancel
        '
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Name = "btncancel"
        '
        'imgProfProp
        '
        resources.ApplyResources(Me.imgProfProp, "imgProfProp")
        Me.imgProfProp.ImageStream = CType(resources.GetObject("imgProfProp.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgProfProp.Images.SetKeyName(0, "mallet.png")
        Me.imgProfProp.Images.SetKeyName(1, "key3.png")
        Me.imgProfProp.Images.SetKeyName(2, "1409673466_key.png")
        Me.imgProfProp.Images.SetKeyName(3, "1409674612_bullet_key.png")
        '
        'btnSaveRefineSearch
        '
        resources.ApplyResources(Me.btnSaveRefineSearch, "btnSaveRefineSearch")
        Me.btnSaveRefineSearch.Name = "btnSaveRefineSearch"
        '
        'pnlContentSearch
        '
        Me.pnlContentSearch.Controls.Add(Me.lblContentSearchMsg)
        Me.pnlContentSearch.Controls.Add(Me.gdContentSearch)
        resources.ApplyResources(Me.pnlContentSearch, "pnlContentSearch")
        Me.pnlContentSearch.Name = "pnlContentSearch"
        '
        'lblContentSearchMsg
        '
        resources.ApplyResources(Me.lblContentSearchMsg, "lblContentSearchMsg")
        Me.lblContentSearchMsg.Name = "lblContentSearchMsg"
        Me.lblContentSearchMsg.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblContentSearchMsg.Properties.Appearance.Options.UseBackColor = True
        Me.lblContentSearchMsg.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblContentSearchMsg.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.lblContentSearchMsg.ToolTipController = Me.ToolTipController1
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AllowHtmlText = True
        Me.ToolTipController1.CloseOnClick = DevExpress.Utils.DefaultBoolean.[True]
        Me.ToolTipController1.KeepWhileHovered = True
        '
        'gdContentSearch
        '
        resources.ApplyResources(Me.gdContentSearch, "gdContentSearch")
        Me.gdContentSearch.MainView = Me.gvContentSearch
        Me.gdContentSearch.Name = "gdContentSearch"
        Me.gdContentSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvContentSearch})
        '
        'gvContentSearch
        '
        Me.gvContentSearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvContentSearch.GridControl = Me.gdContentSearch
        Me.gvContentSearch.Name = "gvContentSearch"
        Me.gvContentSearch.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvContentSearch.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvContentSearch.OptionsMenu.EnableColumnMenu = False
        Me.gvContentSearch.OptionsMenu.EnableFooterMenu = False
        Me.gvContentSearch.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvContentSearch.OptionsView.EnableAppearanceOddRow = True
        Me.gvContentSearch.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.gvContentSearch.OptionsView.ShowColumnHeaders = False
        Me.gvContentSearch.OptionsView.ShowDetailButtons = False
        Me.gvContentSearch.OptionsView.ShowGroupPanel = False
        Me.gvContentSearch.OptionsView.ShowIndicator = False
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        '
        'popmnuConditions
        '
        Me.popmnuConditions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popbtnAnd), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtnOr)})
        Me.popmnuConditions.Manager = Me.BarManager1
        Me.popmnuConditions.Name = "popmnuConditions"
        '
        'popbtnAnd
        '
        resources.ApplyResources(Me.popbtnAnd, "popbtnAnd")
        Me.popbtnAnd.Id = 0
        Me.popbtnAnd.Name = "popbtnAnd"
        '
        'popbtnOr
        '
        resources.ApplyResources(Me.popbtnOr, "popbtnOr")
        Me.popbtnOr.Id = 1
        Me.popbtnOr.Name = "popbtnOr"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popbtnAnd, Me.popbtnOr})
        Me.BarManager1.MaxItemId = 2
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
        'frmProfileSearch
        '
        Me.AcceptButton = Me.btnSearch
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.Controls.Add(Me.pnlContentSearch)
        Me.Controls.Add(Me.btnSaveRefineSearch)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.pnlProfile)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmProfileSearch.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfileSearch"
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlProfile.PerformLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlContentSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContentSearch.ResumeLayout(False)
        CType(Me.lblContentSearchMsg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdContentSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvContentSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popmnuConditions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imgProfProp As DevExpress.Utils.ImageCollection
    Friend WithEvents btnSaveRefineSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlContentSearch As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdContentSearch As DevExpress.XtraGrid.GridControl

    ''' <summary>
    ''' These editors lack WithEvents, so any handlers for them must be attached with AddHandler.
    ''' </summary>
    Private objpopupcontainercontrol As DevExpress.XtraEditors.PopupContainerControl
    Private objpopupcontainercontrol_srch As DevExpress.XtraEditors.PopupContainerControl
    Private repDynProp_Text As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private dtDateEdit As DevExpress.XtraEditors.DateEdit
    Private dt_TO As DevExpress.XtraEditors.DateEdit
    Private dt_From As DevExpress.XtraEditors.DateEdit
    Private spndate As DevExpress.XtraEditors.SpinEdit
    Private dslkpstatic As DataSet
    Private dslkp As DataSet
    Friend WithEvents repimagecombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox

    ''' <summary>
    ''' Class-level Dim fields are Private, and these flags start False.
    ''' </summary>
    Dim blnprocessnewvaluefired As Boolean
    Dim dtExt_prop As DataTable
    Dim dtallusersgroups As DataTable
    Dim dssavesearch As DataSet
    Dim blnrefine As Boolean
    Dim blnedit As Boolean
    Dim blnload As Boolean
    Dim dtCriteria As DataTable
    Dim dtdate As DataTable
    Dim dtdateProf As DataTable

    Dim arrDepUserGrpFilled As ArrayList

    Dim dtProp As DataTable

    Dim blnIsLive_Profile As Boolean

    Dim blnlocateContentmsg As Boolean
    Dim blntxteditvaluechanged As Boolean

End Class
