<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddADUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddADUsers))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject
        Me.GrpUsers = New DevExpress.XtraEditors.GroupControl
        Me.gdUsers = New DevExpress.XtraGrid.GridControl
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.grpRights = New DevExpress.XtraEditors.GroupControl
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.grpGroup = New DevExpress.XtraEditors.GroupControl
        Me.clbxGroup = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.txtDesc = New DevExpress.XtraEditors.MemoEdit
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.lblDocsUser = New DevExpress.XtraEditors.LabelControl
        Me.mruSrchFldr = New DevExpress.XtraEditors.MRUEdit
        Me.chkAllowWeb = New DevExpress.XtraEditors.CheckEdit
        Me.chkReadOnly = New DevExpress.XtraEditors.CheckEdit
        CType(Me.GrpUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpUsers.SuspendLayout()
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGroup.SuspendLayout()
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruSrchFldr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowWeb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpUsers
        '
        Me.GrpUsers.AppearanceCaption.Font = CType(resources.GetObject("GrpUsers.AppearanceCaption.Font"), System.Drawing.Font)
        Me.GrpUsers.AppearanceCaption.Options.UseFont = True
        Me.GrpUsers.Controls.Add(Me.gdUsers)
        resources.ApplyResources(Me.GrpUsers, "GrpUsers")
        Me.GrpUsers.Name = "GrpUsers"
        '
        'gdUsers
        '
        resources.ApplyResources(Me.gdUsers, "gdUsers")
        Me.gdUsers.MainView = Me.gvUsers
        Me.gdUsers.Name = "gdUsers"
        Me.gdUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUsers})
        '
        'gvUsers
        '
        Me.gvUsers.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.Name = "gvUsers"
        Me.gvUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvUsers.OptionsCustomization.AllowFilter = False
        Me.gvUsers.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvUsers.OptionsMenu.EnableColumnMenu = False
        Me.gvUsers.OptionsMenu.EnableFooterMenu = False
        Me.gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUsers.OptionsSelection.MultiSelect = True
        Me.gvUsers.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvUsers.OptionsView.ShowGroupPanel = False
        Me.gvUsers.OptionsView.ShowIndicator = False
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        '
        'SimpleButton1
        '
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        '
        'grpRights
        '
        Me.grpRights.Appearance.BackColor = CType(resources.GetObject("grpRights.Appearance.BackColor"), System.Drawing.Color)
        Me.grpRights.Appearance.Options.UseBackColor = True
        Me.grpRights.AppearanceCaption.Font = CType(resources.GetObject("grpRights.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpRights.AppearanceCaption.Options.UseFont = True
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        resources.ApplyResources(Me.grpRights, "grpRights")
        Me.grpRights.Name = "grpRights"
        '
        'clbxAppRight
        '
        Me.clbxAppRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxAppRight.CheckOnClick = True
        resources.ApplyResources(Me.clbxAppRight, "clbxAppRight")
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items"), resources.GetString("clbxAppRight.Items1")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items2"), resources.GetString("clbxAppRight.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items4"), resources.GetString("clbxAppRight.Items5")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items6"), resources.GetString("clbxAppRight.Items7")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items8"), resources.GetString("clbxAppRight.Items9")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items10"), resources.GetString("clbxAppRight.Items11")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items12"), resources.GetString("clbxAppRight.Items13")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items14"), resources.GetString("clbxAppRight.Items15"))})
        Me.clbxAppRight.Name = "clbxAppRight"
        '
        'grpGroup
        '
        Me.grpGroup.Appearance.BackColor = CType(resources.GetObject("grpGroup.Appearance.BackColor"), System.Drawing.Color)
        Me.grpGroup.Appearance.Options.UseBackColor = True
        Me.grpGroup.AppearanceCaption.Font = CType(resources.GetObject("grpGroup.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpGroup.AppearanceCaption.Options.UseFont = True
        Me.grpGroup.Controls.Add(Me.clbxGroup)
        resources.ApplyResources(Me.grpGroup, "grpGroup")
        Me.grpGroup.Name = "grpGroup"
        '
        'clbxGroup
        '
        Me.clbxGroup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxGroup.CheckOnClick = True
        resources.ApplyResources(Me.clbxGroup, "clbxGroup")
        Me.clbxGroup.ItemHeight = 17
        Me.clbxGroup.Name = "clbxGroup"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        '
        'lblDesc
        '
        Me.lblDesc.Appearance.Font = CType(resources.GetObject("lblDesc.Appearance.Font"), System.Drawing.Font)
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'lblDocsUser
        '
        resources.ApplyResources(Me.lblDocsUser, "lblDocsUser")
        Me.lblDocsUser.Name = "lblDocsUser"
        '
        'mruSrchFldr
        '
        resources.ApplyResources(Me.mruSrchFldr, "mruSrchFldr")
        Me.mruSrchFldr.Name = "mruSrchFldr"
        Me.mruSrchFldr.Properties.Appearance.Font = CType(resources.GetObject("mruSrchFldr.Properties.Appearance.Font"), System.Drawing.Font)
        Me.mruSrchFldr.Properties.Appearance.Options.UseFont = True
        Me.mruSrchFldr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons1"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons2"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons3"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons4"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons5"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons6"), DevExpress.XtraEditors.ImageLocation), CType(resources.GetObject("mruSrchFldr.Properties.Buttons7"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, resources.GetString("mruSrchFldr.Properties.Buttons8"), resources.GetString("mruSrchFldr.Properties.Buttons9"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons10"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons11"), Boolean)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons12"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons13"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons14"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons15"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons16"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons17"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons18"), DevExpress.XtraEditors.ImageLocation), CType(resources.GetObject("mruSrchFldr.Properties.Buttons19"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, resources.GetString("mruSrchFldr.Properties.Buttons20"), resources.GetString("mruSrchFldr.Properties.Buttons21"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons22"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons23"), Boolean))})
        Me.mruSrchFldr.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        '
        'chkAllowWeb
        '
        resources.ApplyResources(Me.chkAllowWeb, "chkAllowWeb")
        Me.chkAllowWeb.Name = "chkAllowWeb"
        Me.chkAllowWeb.Properties.Caption = resources.GetString("chkAllowWeb.Properties.Caption")
        '
        'chkReadOnly
        '
        resources.ApplyResources(Me.chkReadOnly, "chkReadOnly")
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Properties.Caption = resources.GetString("chkReadOnly.Properties.Caption")
        '
        'frmAddADUsers
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.chkAllowWeb)
        Me.Controls.Add(Me.chkReadOnly)
        Me.Controls.Add(Me.mruSrchFldr)
        Me.Controls.Add(Me.lblDocsUser)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.grpRights)
        Me.Controls.Add(Me.grpGroup)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.GrpUsers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddADUsers"
        CType(Me.GrpUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpUsers.ResumeLayout(False)
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGroup.ResumeLayout(False)
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mruSrchFldr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowWeb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrpUsers As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxGroup As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lblDocsUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents mruSrchFldr As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents chkAllowWeb As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReadOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
