<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchOptions))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.chkName = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkDocNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkDesc = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIndxVal = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkInsdfile = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVersionNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSrchfor = New DevExpress.XtraEditors.LabelControl()
        Me.cmbfilefolder = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.grpSrchOpt = New DevExpress.XtraEditors.GroupControl()
        Me.chkArchive = New DevExpress.XtraEditors.CheckEdit()
        Me.rdgSearchIn = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.rdoOptionMatch = New DevExpress.XtraEditors.RadioGroup()
        Me.btnDown = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdColumns = New DevExpress.XtraGrid.GridControl()
        Me.gvColumns = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblSrchCol = New DevExpress.XtraEditors.LabelControl()
        Me.btnApplyToAlluser = New DevExpress.XtraEditors.HyperLinkEdit()
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkDocNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIndxVal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkInsdfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersionNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbfilefolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSrchOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSrchOpt.SuspendLayout()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgSearchIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoOptionMatch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnApplyToAlluser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkName
        '
        resources.ApplyResources(Me.chkName, "chkName")
        Me.chkName.Name = "chkName"
        Me.chkName.Properties.Caption = resources.GetString("chkName.Properties.Caption")
        '
        'ChkDocNotes
        '
        resources.ApplyResources(Me.ChkDocNotes, "ChkDocNotes")
        Me.ChkDocNotes.Name = "ChkDocNotes"
        Me.ChkDocNotes.Properties.Caption = resources.GetString("ChkDocNotes.Properties.Caption")
        '
        'ChkDesc
        '
        resources.ApplyResources(Me.ChkDesc, "ChkDesc")
        Me.ChkDesc.Name = "ChkDesc"
        Me.ChkDesc.Properties.Caption = resources.GetString("ChkDesc.Properties.Caption")
        '
        'chkIndxVal
        '
        resources.ApplyResources(Me.chkIndxVal, "chkIndxVal")
        Me.chkIndxVal.Name = "chkIndxVal"
        Me.chkIndxVal.Properties.Caption = resources.GetString("chkIndxVal.Properties.Caption")
        '
        'ChkInsdfile
        '
        resources.ApplyResources(Me.ChkInsdfile, "ChkInsdfile")
        Me.ChkInsdfile.Name = "ChkInsdfile"
        Me.ChkInsdfile.Properties.Appearance.Options.UseTextOptions = True
        Me.ChkInsdfile.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ChkInsdfile.Properties.AutoHeight = CType(resources.GetObject("ChkInsdfile.Properties.AutoHeight"), Boolean)
        Me.ChkInsdfile.Properties.Caption = resources.GetString("ChkInsdfile.Properties.Caption")
        Me.ChkInsdfile.Tag = ""
        '
        'chkVersionNotes
        '
        resources.ApplyResources(Me.chkVersionNotes, "chkVersionNotes")
        Me.chkVersionNotes.Name = "chkVersionNotes"
        Me.chkVersionNotes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVersionNotes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkVersionNotes.Properties.Caption = resources.GetString("chkVersionNotes.Properties.Caption")
        Me.chkVersionNotes.Tag = ""
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ImageOptions.Image = My.Resources.Resources.SAVE
        Me.btnSave.Name = "btnSave"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageOptions.Image = My.Resources.Resources.icon_cross
        Me.btnCancel.Name = "btnCancel"
        '
        'lblSrchfor
        '
        resources.ApplyResources(Me.lblSrchfor, "lblSrchfor")
        Me.lblSrchfor.Name = "lblSrchfor"
        '
        'cmbfilefolder
        '
        resources.ApplyResources(Me.cmbfilefolder, "cmbfilefolder")
        Me.cmbfilefolder.Name = "cmbfilefolder"
        Me.cmbfilefolder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbfilefolder.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbfilefolder.Properties.Items.AddRange(New Object() {resources.GetString("cmbfilefolder.Properties.Items"), resources.GetString("cmbfilefolder.Properties.Items1"), resources.GetString("cmbfilefolder.Properties.Items2")})
        Me.cmbfilefolder.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'grpSrchOpt
        '
        Me.grpSrchOpt.AllowHtmlText = True
        Me.grpSrchOpt.Controls.Add(Me.chkArchive)
        Me.grpSrchOpt.Controls.Add(Me.cmbfilefolder)
        Me.grpSrchOpt.Controls.Add(Me.rdgSearchIn)
        Me.grpSrchOpt.Controls.Add(Me.LabelControl2)
        Me.grpSrchOpt.Controls.Add(Me.LabelControl1)
        Me.grpSrchOpt.Controls.Add(Me.rdoOptionMatch)
        Me.grpSrchOpt.Controls.Add(Me.btnDown)
        Me.grpSrchOpt.Controls.Add(Me.btnUp)
        Me.grpSrchOpt.Controls.Add(Me.gdColumns)
        Me.grpSrchOpt.Controls.Add(Me.chkVersionNotes)
        Me.grpSrchOpt.Controls.Add(Me.ChkInsdfile)
        Me.grpSrchOpt.Controls.Add(Me.lblSrchCol)
        Me.grpSrchOpt.Controls.Add(Me.lblSrchfor)
        Me.grpSrchOpt.Controls.Add(Me.chkIndxVal)
        Me.grpSrchOpt.Controls.Add(Me.ChkDesc)
        Me.grpSrchOpt.Controls.Add(Me.ChkDocNotes)
        Me.grpSrchOpt.Controls.Add(Me.chkName)
        resources.ApplyResources(Me.grpSrchOpt, "grpSrchOpt")
        Me.grpSrchOpt.Name = "grpSrchOpt"
        '
        'chkArchive
        '
        resources.ApplyResources(Me.chkArchive, "chkArchive")
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Properties.Caption = resources.GetString("chkArchive.Properties.Caption")
        '
        'rdgSearchIn
        '
        resources.ApplyResources(Me.rdgSearchIn, "rdgSearchIn")
        Me.rdgSearchIn.Name = "rdgSearchIn"
        Me.rdgSearchIn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgSearchIn.Properties.Appearance.Options.UseBackColor = True
        Me.rdgSearchIn.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgSearchIn.Properties.Columns = 2
        Me.rdgSearchIn.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgSearchIn.Properties.Items"), resources.GetString("rdgSearchIn.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgSearchIn.Properties.Items2"), resources.GetString("rdgSearchIn.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgSearchIn.Properties.Items4"), resources.GetString("rdgSearchIn.Properties.Items5"))})
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'rdoOptionMatch
        '
        resources.ApplyResources(Me.rdoOptionMatch, "rdoOptionMatch")
        Me.rdoOptionMatch.Name = "rdoOptionMatch"
        Me.rdoOptionMatch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOptionMatch.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOptionMatch.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOptionMatch.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOptionMatch.Properties.Items"), resources.GetString("rdoOptionMatch.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOptionMatch.Properties.Items2"), resources.GetString("rdoOptionMatch.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOptionMatch.Properties.Items4"), resources.GetString("rdoOptionMatch.Properties.Items5"))})
        '
        'btnDown
        '
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.Name = "btnDown"
        '
        'btnUp
        '
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.Name = "btnUp"
        '
        'gdColumns
        '
        GridLevelNode1.RelationName = "Level1"
        GridLevelNode2.RelationName = "Level2"
        Me.gdColumns.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2})
        resources.ApplyResources(Me.gdColumns, "gdColumns")
        Me.gdColumns.MainView = Me.gvColumns
        Me.gdColumns.Name = "gdColumns"
        Me.gdColumns.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvColumns})
        '
        'gvColumns
        '
        Me.gvColumns.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gvColumns.GridControl = Me.gdColumns
        Me.gvColumns.Name = "gvColumns"
        Me.gvColumns.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvColumns.OptionsCustomization.AllowColumnMoving = False
        Me.gvColumns.OptionsCustomization.AllowColumnResizing = False
        Me.gvColumns.OptionsCustomization.AllowFilter = False
        Me.gvColumns.OptionsCustomization.AllowGroup = False
        Me.gvColumns.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvColumns.OptionsCustomization.AllowSort = False
        Me.gvColumns.OptionsMenu.EnableColumnMenu = False
        Me.gvColumns.OptionsMenu.EnableFooterMenu = False
        Me.gvColumns.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvColumns.OptionsView.EnableAppearanceEvenRow = True
        Me.gvColumns.OptionsView.ShowGroupPanel = False
        Me.gvColumns.OptionsView.ShowIndicator = False
        '
        'lblSrchCol
        '
        resources.ApplyResources(Me.lblSrchCol, "lblSrchCol")
        Me.lblSrchCol.Name = "lblSrchCol"
        '
        'btnApplyToAlluser
        '
        resources.ApplyResources(Me.btnApplyToAlluser, "btnApplyToAlluser")
        Me.btnApplyToAlluser.Name = "btnApplyToAlluser"
        Me.btnApplyToAlluser.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnApplyToAlluser.Properties.Appearance.Options.UseBackColor = True
        Me.btnApplyToAlluser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'frmSearchOptions
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnApplyToAlluser)
        Me.Controls.Add(Me.grpSrchOpt)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchOptions"
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkDocNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIndxVal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkInsdfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersionNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbfilefolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSrchOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSrchOpt.ResumeLayout(False)
        Me.grpSrchOpt.PerformLayout()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgSearchIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoOptionMatch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnApplyToAlluser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkDocNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkDesc As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIndxVal As DevExpress.XtraEditors.CheckEdit
    Private WithEvents ChkInsdfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersionNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSrchfor As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbfilefolder As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents grpSrchOpt As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdColumns As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvColumns As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblSrchCol As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoOptionMatch As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rdgSearchIn As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkArchive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnApplyToAlluser As DevExpress.XtraEditors.HyperLinkEdit
End Class
