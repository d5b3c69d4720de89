<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchinTab
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchinTab))
        Me.txtSearch = New DevExpress.XtraEditors.MRUEdit()
        Me.chkName = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTextinFile = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDocNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDesc = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIndex = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDocid = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.lblContentSearchMsg = New DevExpress.XtraEditors.PictureEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.RoundedSkinPanel1 = New DevExpress.XtraEditors.RoundedSkinPanel()
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTextinFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblContentSearchMsg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RoundedSkinPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RoundedSkinPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearch.Location = New System.Drawing.Point(0, 0)
        Me.txtSearch.MinimumSize = New System.Drawing.Size(32, 32)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Properties.AutoHeight = False
        Me.txtSearch.Size = New System.Drawing.Size(606, 40)
        Me.txtSearch.TabIndex = 1
        '
        'chkName
        '
        Me.chkName.Location = New System.Drawing.Point(30, 67)
        Me.chkName.Name = "chkName"
        Me.chkName.Properties.Caption = "Name"
        Me.chkName.Size = New System.Drawing.Size(60, 22)
        Me.chkName.TabIndex = 2
        '
        'chkTextinFile
        '
        Me.chkTextinFile.Location = New System.Drawing.Point(96, 67)
        Me.chkTextinFile.Name = "chkTextinFile"
        Me.chkTextinFile.Properties.Caption = "Text In Files"
        Me.chkTextinFile.Size = New System.Drawing.Size(87, 22)
        Me.chkTextinFile.TabIndex = 3
        '
        'chkDocNotes
        '
        Me.chkDocNotes.Location = New System.Drawing.Point(282, 67)
        Me.chkDocNotes.Name = "chkDocNotes"
        Me.chkDocNotes.Properties.Caption = "Doc Notes"
        Me.chkDocNotes.Size = New System.Drawing.Size(87, 22)
        Me.chkDocNotes.TabIndex = 4
        '
        'chkDesc
        '
        Me.chkDesc.Location = New System.Drawing.Point(189, 67)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Properties.Caption = "Description"
        Me.chkDesc.Size = New System.Drawing.Size(87, 22)
        Me.chkDesc.TabIndex = 5
        '
        'chkIndex
        '
        Me.chkIndex.Location = New System.Drawing.Point(488, 67)
        Me.chkIndex.Name = "chkIndex"
        Me.chkIndex.Properties.Caption = "Index"
        Me.chkIndex.Size = New System.Drawing.Size(63, 22)
        Me.chkIndex.TabIndex = 6
        '
        'chkVerNotes
        '
        Me.chkVerNotes.Location = New System.Drawing.Point(375, 67)
        Me.chkVerNotes.Name = "chkVerNotes"
        Me.chkVerNotes.Properties.Caption = "Version Notes"
        Me.chkVerNotes.Size = New System.Drawing.Size(107, 22)
        Me.chkVerNotes.TabIndex = 7
        '
        'chkDocid
        '
        Me.chkDocid.Location = New System.Drawing.Point(557, 67)
        Me.chkDocid.Name = "chkDocid"
        Me.chkDocid.Properties.Caption = "Doc ID"
        Me.chkDocid.Size = New System.Drawing.Size(80, 22)
        Me.chkDocid.TabIndex = 8
        '
        'btnSearch
        '
        Me.btnSearch.Enabled = False
        Me.btnSearch.Location = New System.Drawing.Point(494, 98)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(112, 25)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "Search"
        '
        'lblContentSearchMsg
        '
        Me.lblContentSearchMsg.AllowHtmlTextInToolTip = DevExpress.Utils.DefaultBoolean.[True]
        Me.lblContentSearchMsg.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblContentSearchMsg.EditValue = resources.GetObject("lblContentSearchMsg.EditValue")
        Me.lblContentSearchMsg.Location = New System.Drawing.Point(4, 27)
        Me.lblContentSearchMsg.Name = "lblContentSearchMsg"
        Me.lblContentSearchMsg.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblContentSearchMsg.Properties.Appearance.Options.UseBackColor = True
        Me.lblContentSearchMsg.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblContentSearchMsg.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.lblContentSearchMsg.Size = New System.Drawing.Size(24, 24)
        Me.lblContentSearchMsg.TabIndex = 15
        Me.lblContentSearchMsg.ToolTipController = Me.ToolTipController1
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AllowHtmlText = True
        Me.ToolTipController1.CloseOnClick = DevExpress.Utils.DefaultBoolean.[True]
        Me.ToolTipController1.KeepWhileHovered = True
        '
        'RoundedSkinPanel1
        '
        Me.RoundedSkinPanel1.BorderStyle = DevExpress.XtraEditors.RoundedPanelBorderStyle.Style3
        Me.RoundedSkinPanel1.Controls.Add(Me.txtSearch)
        Me.RoundedSkinPanel1.Location = New System.Drawing.Point(30, 15)
        Me.RoundedSkinPanel1.LookAndFeel.SkinName = "WXI"
        Me.RoundedSkinPanel1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RoundedSkinPanel1.Name = "RoundedSkinPanel1"
        Me.RoundedSkinPanel1.Padding = New System.Windows.Forms.Padding(10)
        Me.RoundedSkinPanel1.Size = New System.Drawing.Size(606, 40)
        Me.RoundedSkinPanel1.TabIndex = 16
        Me.RoundedSkinPanel1.Text = "RoundedSkinPanel1"
        '
        'SearchinTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RoundedSkinPanel1)
        Me.Controls.Add(Me.lblContentSearchMsg)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.chkDocid)
        Me.Controls.Add(Me.chkVerNotes)
        Me.Controls.Add(Me.chkIndex)
        Me.Controls.Add(Me.chkDesc)
        Me.Controls.Add(Me.chkDocNotes)
        Me.Controls.Add(Me.chkTextinFile)
        Me.Controls.Add(Me.chkName)
        Me.Name = "SearchinTab"
        Me.Size = New System.Drawing.Size(647, 128)
        CType(Me.txtSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTextinFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblContentSearchMsg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RoundedSkinPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RoundedSkinPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSearch As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents chkName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTextinFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDocNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDesc As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIndex As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDocid As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblContentSearchMsg As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents RoundedSkinPanel1 As DevExpress.XtraEditors.RoundedSkinPanel

End Class
