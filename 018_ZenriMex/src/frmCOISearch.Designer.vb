<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOISearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCOISearch))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.chkIncludeCriteria = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdRunSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdClear = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSearchFor = New DevExpress.XtraEditors.MemoEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.rdMatch = New DevExpress.XtraEditors.RadioGroup()
        Me.gpWordOrder = New DevExpress.XtraEditors.GroupControl()
        Me.spnOrderwithin = New DevExpress.XtraEditors.SpinEdit()
        Me.rdWordOrder = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDesc = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFilename = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDocContent = New DevExpress.XtraEditors.CheckEdit()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.cmdReportSettings = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.chkIncludeCriteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearchFor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.rdMatch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpWordOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpWordOrder.SuspendLayout()
        CType(Me.spnOrderwithin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdWordOrder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocContent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdReportSettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(86, 20)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(118, 23)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Conflict Check"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(86, 49)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(471, 16)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Search people and organizations across the matter database for potential conflict" &
    "s"
        '
        'chkIncludeCriteria
        '
        Me.chkIncludeCriteria.Location = New System.Drawing.Point(23, 392)
        Me.chkIncludeCriteria.Name = "chkIncludeCriteria"
        Me.chkIncludeCriteria.Properties.Caption = "Include search criteria in report"
        Me.chkIncludeCriteria.Size = New System.Drawing.Size(205, 22)
        Me.chkIncludeCriteria.TabIndex = 3
        '
        'cmdRunSearch
        '
        Me.cmdRunSearch.Location = New System.Drawing.Point(469, 388)
        Me.cmdRunSearch.Name = "cmdRunSearch"
        Me.cmdRunSearch.Size = New System.Drawing.Size(80, 30)
        Me.cmdRunSearch.TabIndex = 4
        Me.cmdRunSearch.Text = "&Run search"
        Me.cmdRunSearch.ToolTip = "Run search(Alt + R)"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(564, 388)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(80, 30)
        Me.cmdClear.TabIndex = 5
        Me.cmdClear.Text = "&Clear"
        Me.cmdClear.ToolTip = "Clear (Alt + C)"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(656, 388)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.ToolTip = "Cancel (ESC)"
        '
        'txtSearchFor
        '
        Me.txtSearchFor.EditValue = ""
        Me.txtSearchFor.Location = New System.Drawing.Point(34, 130)
        Me.txtSearchFor.Name = "txtSearchFor"
        Me.txtSearchFor.Properties.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[False]
        Me.txtSearchFor.Properties.NullText = "One person or company per line. Add * at end of a word to find partial matches." &
    vbLf & "  Examples: " & vbLf & "Jane Doe, " & vbLf & "Juli* Smith (will find Julia, Julian, etc" &
    ".)" & vbLf & ", Acme LLP"
        Me.txtSearchFor.Size = New System.Drawing.Size(302, 229)
        Me.txtSearchFor.TabIndex = 7
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.rdMatch)
        Me.GroupControl1.Location = New System.Drawing.Point(360, 104)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(134, 150)
        Me.GroupControl1.TabIndex = 8
        Me.GroupControl1.Text = "Match"
        '
        'rdMatch
        '
        Me.rdMatch.Location = New System.Drawing.Point(13, 33)
        Me.rdMatch.Name = "rdMatch"
        Me.rdMatch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdMatch.Properties.Appearance.Options.UseBackColor = True
        Me.rdMatch.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdMatch.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All words"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Any word")})
        Me.rdMatch.Size = New System.Drawing.Size(98, 76)
        Me.rdMatch.TabIndex = 9
        '
        'gpWordOrder
        '
        Me.gpWordOrder.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gpWordOrder.AppearanceCaption.Options.UseFont = True
        Me.gpWordOrder.Controls.Add(Me.spnOrderwithin)
        Me.gpWordOrder.Controls.Add(Me.rdWordOrder)
        Me.gpWordOrder.Location = New System.Drawing.Point(503, 104)
        Me.gpWordOrder.Name = "gpWordOrder"
        Me.gpWordOrder.Size = New System.Drawing.Size(231, 150)
        Me.gpWordOrder.TabIndex = 10
        Me.gpWordOrder.Text = "Word order"
        '
        'spnOrderwithin
        '
        Me.spnOrderwithin.EditValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnOrderwithin.Location = New System.Drawing.Point(154, 37)
        Me.spnOrderwithin.Name = "spnOrderwithin"
        Me.spnOrderwithin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spnOrderwithin.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spnOrderwithin.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnOrderwithin.Size = New System.Drawing.Size(48, 28)
        Me.spnOrderwithin.TabIndex = 10
        '
        'rdWordOrder
        '
        Me.rdWordOrder.Location = New System.Drawing.Point(5, 32)
        Me.rdWordOrder.Name = "rdWordOrder"
        Me.rdWordOrder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdWordOrder.Properties.Appearance.Options.UseBackColor = True
        Me.rdWordOrder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdWordOrder.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Near: any order within"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Extract order"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Any order")})
        Me.rdWordOrder.Size = New System.Drawing.Size(187, 108)
        Me.rdWordOrder.TabIndex = 9
        '
        'GroupControl3
        '
        Me.GroupControl3.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl3.AppearanceCaption.Options.UseFont = True
        Me.GroupControl3.Controls.Add(Me.chkNotes)
        Me.GroupControl3.Controls.Add(Me.chkDesc)
        Me.GroupControl3.Controls.Add(Me.chkFilename)
        Me.GroupControl3.Controls.Add(Me.chkDocContent)
        Me.GroupControl3.Location = New System.Drawing.Point(360, 260)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(374, 99)
        Me.GroupControl3.TabIndex = 11
        Me.GroupControl3.Text = "Search in fields"
        '
        'chkNotes
        '
        Me.chkNotes.Location = New System.Drawing.Point(190, 65)
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Properties.Caption = "Notes"
        Me.chkNotes.Size = New System.Drawing.Size(159, 22)
        Me.chkNotes.TabIndex = 7
        '
        'chkDesc
        '
        Me.chkDesc.Location = New System.Drawing.Point(19, 65)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Properties.Caption = "Description"
        Me.chkDesc.Size = New System.Drawing.Size(159, 22)
        Me.chkDesc.TabIndex = 6
        '
        'chkFilename
        '
        Me.chkFilename.Location = New System.Drawing.Point(190, 37)
        Me.chkFilename.Name = "chkFilename"
        Me.chkFilename.Properties.Caption = "Filename"
        Me.chkFilename.Size = New System.Drawing.Size(159, 22)
        Me.chkFilename.TabIndex = 5
        '
        'chkDocContent
        '
        Me.chkDocContent.Location = New System.Drawing.Point(19, 37)
        Me.chkDocContent.Name = "chkDocContent"
        Me.chkDocContent.Properties.Caption = "Document contents"
        Me.chkDocContent.Size = New System.Drawing.Size(159, 22)
        Me.chkDocContent.TabIndex = 4
        '
        'PictureEdit1
        '
        Me.PictureEdit1.EditValue = resources.GetObject("PictureEdit1.EditValue")
        Me.PictureEdit1.Location = New System.Drawing.Point(34, 20)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Size = New System.Drawing.Size(37, 44)
        Me.PictureEdit1.TabIndex = 12
        '
        'PanelControl1
        '
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl1.Location = New System.Drawing.Point(20, 79)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(716, 2)
        Me.PanelControl1.TabIndex = 14
        '
        'PanelControl2
        '
        Me.PanelControl2.Location = New System.Drawing.Point(20, 373)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(716, 2)
        Me.PanelControl2.TabIndex = 15
        '
        'cmdReportSettings
        '
        Me.cmdReportSettings.EditValue = resources.GetObject("cmdReportSettings.EditValue")
        Me.cmdReportSettings.Location = New System.Drawing.Point(706, 10)
        Me.cmdReportSettings.Name = "cmdReportSettings"
        Me.cmdReportSettings.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdReportSettings.Properties.Appearance.Options.UseBackColor = True
        Me.cmdReportSettings.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cmdReportSettings.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.cmdReportSettings.Properties.ShowMenu = False
        Me.cmdReportSettings.Properties.SvgImageSize = New System.Drawing.Size(20, 20)
        Me.cmdReportSettings.Size = New System.Drawing.Size(25, 25)
        Me.cmdReportSettings.TabIndex = 17
        Me.cmdReportSettings.ToolTip = "Report Settings"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(37, 108)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl3.TabIndex = 18
        Me.LabelControl3.Text = "Search for"
        '
        'frmCOISearch
        '
        Me.AcceptButton = Me.cmdRunSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(754, 432)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txtSearchFor)
        Me.Controls.Add(Me.cmdReportSettings)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.gpWordOrder)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdRunSearch)
        Me.Controls.Add(Me.chkIncludeCriteria)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.SvgImage = CType(resources.GetObject("frmCOISearch.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCOISearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conflict Check"
        CType(Me.chkIncludeCriteria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearchFor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.rdMatch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpWordOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpWordOrder.ResumeLayout(False)
        CType(Me.spnOrderwithin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdWordOrder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocContent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdReportSettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkIncludeCriteria As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdRunSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSearchFor As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdMatch As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents gpWordOrder As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdWordOrder As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDesc As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFilename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDocContent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents spnOrderwithin As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdReportSettings As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
End Class
