<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWFDocsList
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWFDocsList))
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.dvAttachRefDoc = New dvAttachment.dvAttachment
        Me.dvAttachDocs = New dvAttachment.dvAttachment
        Me.lkpWF = New DevExpress.XtraEditors.LookUpEdit
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.gdUserActions = New DevExpress.XtraGrid.GridControl
        Me.gvUserActions = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.miView = New DevExpress.XtraBars.BarButtonItem
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.lkpWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.gdUserActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUserActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.dvAttachRefDoc)
        Me.PanelControl1.Controls.Add(Me.dvAttachDocs)
        Me.PanelControl1.Controls.Add(Me.lkpWF)
        Me.PanelControl1.Controls.Add(Me.GroupControl1)
        Me.PanelControl1.Controls.Add(Me.LabelControl8)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'dvAttachRefDoc
        '
        resources.ApplyResources(Me.dvAttachRefDoc, "dvAttachRefDoc")
        Me.dvAttachRefDoc.AllowDelete = False
        Me.dvAttachRefDoc.ConnectionString = ""
        Me.dvAttachRefDoc.ControlUseAt = dvAttachment.dvAttachment.UseAt.Contents
        Me.dvAttachRefDoc.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachRefDoc.InstanceID = 0
        Me.dvAttachRefDoc.IsAllowExternalUser = False
        Me.dvAttachRefDoc.IsAllowReadOnlyUser = False
        Me.dvAttachRefDoc.IsTriggeredByUser = False
        Me.dvAttachRefDoc.Name = "dvAttachRefDoc"
        Me.dvAttachRefDoc.ShowDynamicIndexUser = True
        Me.dvAttachRefDoc.ShowItemBorder = True
        Me.dvAttachRefDoc.ShowItemList = True
        Me.dvAttachRefDoc.ShowLinkButton = False
        Me.dvAttachRefDoc.ShowOnlyInitiator = False
        Me.dvAttachRefDoc.ShowSelectAll = False
        Me.dvAttachRefDoc.ShowWorkflowUser = True
        Me.dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Browse
        Me.dvAttachRefDoc.UserID = Nothing
        Me.dvAttachRefDoc.WorkflowID = ""
        '
        'dvAttachDocs
        '
        resources.ApplyResources(Me.dvAttachDocs, "dvAttachDocs")
        Me.dvAttachDocs.AllowDelete = False
        Me.dvAttachDocs.ConnectionString = ""
        Me.dvAttachDocs.ControlUseAt = dvAttachment.dvAttachment.UseAt.Contents
        Me.dvAttachDocs.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachDocs.InstanceID = 0
        Me.dvAttachDocs.IsAllowExternalUser = False
        Me.dvAttachDocs.IsAllowReadOnlyUser = False
        Me.dvAttachDocs.IsTriggeredByUser = False
        Me.dvAttachDocs.Name = "dvAttachDocs"
        Me.dvAttachDocs.ShowDynamicIndexUser = True
        Me.dvAttachDocs.ShowItemBorder = True
        Me.dvAttachDocs.ShowItemList = True
        Me.dvAttachDocs.ShowLinkButton = False
        Me.dvAttachDocs.ShowOnlyInitiator = False
        Me.dvAttachDocs.ShowSelectAll = False
        Me.dvAttachDocs.ShowWorkflowUser = True
        Me.dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Browse
        Me.dvAttachDocs.UserID = Nothing
        Me.dvAttachDocs.WorkflowID = ""
        '
        'lkpWF
        '
        resources.ApplyResources(Me.lkpWF, "lkpWF")
        Me.lkpWF.Name = "lkpWF"
        Me.lkpWF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpWF.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpWF.Properties.NullText = resources.GetString("lkpWF.Properties.NullText")
        '
        'GroupControl1
        '
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Controls.Add(Me.gdUserActions)
        Me.GroupControl1.Name = "GroupControl1"
        '
        'gdUserActions
        '
        resources.ApplyResources(Me.gdUserActions, "gdUserActions")
        Me.gdUserActions.MainView = Me.gvUserActions
        Me.gdUserActions.Name = "gdUserActions"
        Me.gdUserActions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUserActions})
        '
        'gvUserActions
        '
        resources.ApplyResources(Me.gvUserActions, "gvUserActions")
        Me.gvUserActions.DetailVerticalIndent = 4
        Me.gvUserActions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvUserActions.GridControl = Me.gdUserActions
        Me.gvUserActions.Name = "gvUserActions"
        Me.gvUserActions.OptionsBehavior.Editable = False
        Me.gvUserActions.OptionsCustomization.AllowColumnMoving = False
        Me.gvUserActions.OptionsCustomization.AllowFilter = False
        Me.gvUserActions.OptionsDetail.AllowExpandEmptyDetails = True
        Me.gvUserActions.OptionsDetail.ShowDetailTabs = False
        Me.gvUserActions.OptionsMenu.EnableColumnMenu = False
        Me.gvUserActions.OptionsMenu.EnableFooterMenu = False
        Me.gvUserActions.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUserActions.OptionsPrint.PrintDetails = True
        Me.gvUserActions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUserActions.OptionsView.EnableAppearanceEvenRow = True
        Me.gvUserActions.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvUserActions.OptionsView.ShowGroupPanel = False
        Me.gvUserActions.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvUserActions.OptionsView.ShowIndicator = False
        Me.gvUserActions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miView)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'miView
        '
        resources.ApplyResources(Me.miView, "miView")
        Me.miView.Id = 0
        Me.miView.Name = "miView"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miView})
        Me.BarManager1.MaxItemId = 1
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
        'frmWFDocsList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnOK
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "frmWFDocsList"
        Me.ShowInTaskbar = False
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.lkpWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.gdUserActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUserActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lkpWF As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdUserActions As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUserActions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dvAttachRefDoc As dvAttachment.dvAttachment
    Friend WithEvents dvAttachDocs As dvAttachment.dvAttachment
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
