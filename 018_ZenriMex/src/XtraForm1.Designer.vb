<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraForm1))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.AxPXV_Control1 = New AxPDFXEdit.AxPXV_Control()
        Me.CheckedListBoxControl1 = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.btncut = New System.Windows.Forms.Button()
        Me.btncopy = New System.Windows.Forms.Button()
        Me.btnpaste = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ZoomTrackBarControl1 = New DevExpress.XtraEditors.ZoomTrackBarControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.ProfileProperty1 = New ProfileProperty.ProfileProperty()
        Me.DvViewer1 = New DVImageViewer.DVViewer()
        Me.imgMenu = New DevExpress.Utils.ImageCollection()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.AxPXV_Control1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.AxPXV_Control1)
        Me.PanelControl1.Controls.Add(Me.CheckedListBoxControl1)
        Me.PanelControl1.Controls.Add(Me.btncut)
        Me.PanelControl1.Controls.Add(Me.btncopy)
        Me.PanelControl1.Controls.Add(Me.btnpaste)
        Me.PanelControl1.Controls.Add(Me.Button16)
        Me.PanelControl1.Controls.Add(Me.Button15)
        Me.PanelControl1.Controls.Add(Me.Button14)
        Me.PanelControl1.Controls.Add(Me.Button13)
        Me.PanelControl1.Controls.Add(Me.Button12)
        Me.PanelControl1.Controls.Add(Me.Button11)
        Me.PanelControl1.Controls.Add(Me.Label1)
        Me.PanelControl1.Controls.Add(Me.Button10)
        Me.PanelControl1.Controls.Add(Me.Button9)
        Me.PanelControl1.Controls.Add(Me.Button5)
        Me.PanelControl1.Controls.Add(Me.Button6)
        Me.PanelControl1.Controls.Add(Me.Button7)
        Me.PanelControl1.Controls.Add(Me.Button8)
        Me.PanelControl1.Controls.Add(Me.Button4)
        Me.PanelControl1.Controls.Add(Me.Button3)
        Me.PanelControl1.Controls.Add(Me.Button2)
        Me.PanelControl1.Controls.Add(Me.Button1)
        Me.PanelControl1.Controls.Add(Me.ZoomTrackBarControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(811, 77)
        Me.PanelControl1.TabIndex = 0
        '
        'AxPXV_Control1
        '
        Me.AxPXV_Control1.Enabled = True
        Me.AxPXV_Control1.Location = New System.Drawing.Point(357, 58)
        Me.AxPXV_Control1.Name = "AxPXV_Control1"
        Me.AxPXV_Control1.OcxState = CType(resources.GetObject("AxPXV_Control1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxPXV_Control1.Size = New System.Drawing.Size(192, 192)
        Me.AxPXV_Control1.TabIndex = 78
        '
        'CheckedListBoxControl1
        '
        Me.CheckedListBoxControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.CheckedListBoxControl1.Appearance.Options.UseBackColor = True
        Me.CheckedListBoxControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckedListBoxControl1.ItemHeight = 20
        Me.CheckedListBoxControl1.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "View"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Create"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Copy"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Route"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Rename"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Move"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Check In"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Check Out"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Export"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Print from Preview"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Undo Checkout"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Version"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Audit Settings Change"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Profile or INdex Value Change"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Security Change"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Owner Change"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Delete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Restore from Recycle Bin"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Delete from Recycle Bin"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Overwrite"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Document Notes Change"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Share (Public Link)"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Assign Flag"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Workflow Initiate"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Workflow Complete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Nothing, "Workflow Cancel")})
        Me.CheckedListBoxControl1.Location = New System.Drawing.Point(509, 29)
        Me.CheckedListBoxControl1.MultiColumn = True
        Me.CheckedListBoxControl1.Name = "CheckedListBoxControl1"
        Me.CheckedListBoxControl1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CheckedListBoxControl1.Size = New System.Drawing.Size(343, 262)
        Me.CheckedListBoxControl1.TabIndex = 77
        '
        'btncut
        '
        Me.btncut.Location = New System.Drawing.Point(644, 1)
        Me.btncut.Name = "btncut"
        Me.btncut.Size = New System.Drawing.Size(37, 22)
        Me.btncut.TabIndex = 23
        Me.btncut.Text = "Cut"
        Me.btncut.UseVisualStyleBackColor = True
        '
        'btncopy
        '
        Me.btncopy.Location = New System.Drawing.Point(687, 1)
        Me.btncopy.Name = "btncopy"
        Me.btncopy.Size = New System.Drawing.Size(47, 22)
        Me.btncopy.TabIndex = 22
        Me.btncopy.Text = "Copy"
        Me.btncopy.UseVisualStyleBackColor = True
        '
        'btnpaste
        '
        Me.btnpaste.Location = New System.Drawing.Point(740, 1)
        Me.btnpaste.Name = "btnpaste"
        Me.btnpaste.Size = New System.Drawing.Size(44, 22)
        Me.btnpaste.TabIndex = 21
        Me.btnpaste.Text = "Paste"
        Me.btnpaste.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(559, 0)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(79, 22)
        Me.Button16.TabIndex = 20
        Me.Button16.Text = "Del Sel Doc"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(486, 29)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(67, 22)
        Me.Button15.TabIndex = 19
        Me.Button15.Text = "Merge P"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(559, 27)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(67, 22)
        Me.Button14.TabIndex = 18
        Me.Button14.Text = "Merge N"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(111, 29)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(78, 22)
        Me.Button13.TabIndex = 17
        Me.Button13.Text = "Reset"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(413, 29)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(67, 22)
        Me.Button12.TabIndex = 16
        Me.Button12.Text = "Split"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(491, 1)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(67, 22)
        Me.Button11.TabIndex = 15
        Me.Button11.Text = "Del Sel Pg"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label1"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(413, 1)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(72, 22)
        Me.Button10.TabIndex = 13
        Me.Button10.Text = "Del Till End"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(12, 29)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(78, 22)
        Me.Button9.TabIndex = 12
        Me.Button9.Text = "PageFocus"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(284, 28)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(37, 22)
        Me.Button5.TabIndex = 11
        Me.Button5.Text = "<<"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(327, 27)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(37, 22)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = ">>"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(370, 29)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(37, 22)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = ">"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(241, 28)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(37, 22)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "<"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(284, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(37, 22)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "<<"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(327, -1)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(37, 22)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = ">>"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(370, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(37, 22)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = ">"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(241, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 22)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "<"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ZoomTrackBarControl1
        '
        Me.ZoomTrackBarControl1.EditValue = 50
        Me.ZoomTrackBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.ZoomTrackBarControl1.Name = "ZoomTrackBarControl1"
        Me.ZoomTrackBarControl1.Properties.Maximum = 100
        Me.ZoomTrackBarControl1.Properties.Minimum = 50
        Me.ZoomTrackBarControl1.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.ZoomTrackBarControl1.Size = New System.Drawing.Size(225, 19)
        Me.ZoomTrackBarControl1.TabIndex = 3
        Me.ZoomTrackBarControl1.Value = 50
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.Button17)
        Me.PanelControl2.Controls.Add(Me.ProfileProperty1)
        Me.PanelControl2.Controls.Add(Me.DvViewer1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(0, 77)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(811, 380)
        Me.PanelControl2.TabIndex = 1
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(366, 179)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(78, 22)
        Me.Button17.TabIndex = 18
        Me.Button17.Text = "check requd"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'ProfileProperty1
        '
        Me.ProfileProperty1.AddMinusCol_Not_Tabstop = False
        Me.ProfileProperty1.AllowEdit = False
        Me.ProfileProperty1.AutoFillInheritedProps = False
        Me.ProfileProperty1.blnFoldrProf = False
        Me.ProfileProperty1.ConString = ""
        Me.ProfileProperty1.Default_ProfileID = Nothing
        Me.ProfileProperty1.Desc = Nothing
        Me.ProfileProperty1.DyanmicProp = False
        Me.ProfileProperty1.DynamicFileName = False
        Me.ProfileProperty1.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.StatusBarOnly
        Me.ProfileProperty1.FileName = Nothing
        Me.ProfileProperty1.FilenamePath = Nothing
        Me.ProfileProperty1.FlagID = CType(0, Short)
        Me.ProfileProperty1.FolderNamePath = Nothing
        Me.ProfileProperty1.FolderPath = Nothing
        Me.ProfileProperty1.GridBorerStyle = False
        Me.ProfileProperty1.Location = New System.Drawing.Point(139, 55)
        Me.ProfileProperty1.Mandatory_indexes = CType(resources.GetObject("ProfileProperty1.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfileProperty1.Name = "ProfileProperty1"
        Me.ProfileProperty1.Notes = Nothing
        Me.ProfileProperty1.OCR = CType(0, Object)
        Me.ProfileProperty1.ProfileId = Nothing
        Me.ProfileProperty1.ProfProLostfocus = False
        Me.ProfileProperty1.RightPanelProfile = False
        Me.ProfileProperty1.Sectionid = Nothing
        Me.ProfileProperty1.Show_lkpProfile = True
        Me.ProfileProperty1.Show_profile_link = False
        Me.ProfileProperty1.ShowOnlyMandatoryRows = False
        Me.ProfileProperty1.Size = New System.Drawing.Size(267, 158)
        Me.ProfileProperty1.struseremail = Nothing
        Me.ProfileProperty1.struserfullname = Nothing
        Me.ProfileProperty1.strUserID = Nothing
        Me.ProfileProperty1.strusername = Nothing
        Me.ProfileProperty1.TabIndex = 1
        Me.ProfileProperty1.WFID = Nothing
        '
        'DvViewer1
        '
        Me.DvViewer1.AspectRatio = New System.Drawing.SizeF(1.7!, 2.2!)
        Me.DvViewer1.ChildTableName = Nothing
        Me.DvViewer1.ChildTablePKName = Nothing
        Me.DvViewer1.CurrentPagePosition = CType(-1, Short)
        Me.DvViewer1.DocFieldName = Nothing
        Me.DvViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvViewer1.DocOrderFieldName = Nothing
        Me.DvViewer1.FileNameFieldName = Nothing
        Me.DvViewer1.GetFocusedDocInfo = Nothing
        Me.DvViewer1.GetFocusedPageInfo = Nothing
        Me.DvViewer1.InfoFieldName = Nothing
        Me.DvViewer1.Location = New System.Drawing.Point(2, 2)
        Me.DvViewer1.LookandFeel = Nothing
        Me.DvViewer1.MasterTableName = Nothing
        Me.DvViewer1.MasterTablePKName = Nothing
        Me.DvViewer1.MaxThumbnailSize = 200
        Me.DvViewer1.Name = "DvViewer1"
        Me.DvViewer1.PageOrderFieldName = Nothing
        Me.DvViewer1.ScanDocFolderName = "Scanner"
        Me.DvViewer1.SetReadOnly = True
        Me.DvViewer1.Size = New System.Drawing.Size(807, 376)
        Me.DvViewer1.TabIndex = 0
        Me.DvViewer1.Transparancy = CType(150, Short)
        Me.DvViewer1.ZoomLevel = CType(50, Short)
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgMenu.Images.SetKeyName(2, "Copy.png")
        Me.imgMenu.Images.SetKeyName(3, "Cut_16b.png")
        Me.imgMenu.Images.SetKeyName(4, "Delete.png")
        Me.imgMenu.Images.SetKeyName(6, "properties.png")
        Me.imgMenu.Images.SetKeyName(7, "paste.png")
        Me.imgMenu.Images.SetKeyName(14, "routedoc1.png")
        Me.imgMenu.Images.SetKeyName(15, "scanner.png")
        Me.imgMenu.Images.SetKeyName(16, "zoom.png")
        Me.imgMenu.Images.SetKeyName(20, "new_16.png")
        Me.imgMenu.Images.SetKeyName(21, "recycle_16.png")
        Me.imgMenu.Images.SetKeyName(24, "CheckIn.png")
        Me.imgMenu.Images.SetKeyName(25, "checkOut.png")
        Me.imgMenu.Images.SetKeyName(26, "Undo_Check_Out2.png")
        Me.imgMenu.Images.SetKeyName(27, "refresh_16.png")
        Me.imgMenu.Images.SetKeyName(28, "flagplain.png")
        Me.imgMenu.Images.SetKeyName(29, "Audit_Trial1.png")
        Me.imgMenu.Images.SetKeyName(30, "versionHistory.png")
        Me.imgMenu.Images.SetKeyName(31, "File_Relation.png")
        Me.imgMenu.Images.SetKeyName(32, "auditTrial-3.png")
        Me.imgMenu.Images.SetKeyName(33, "versionHistory.png")
        Me.imgMenu.Images.SetKeyName(34, "search.png")
        Me.imgMenu.Images.SetKeyName(35, "NormalTask.png")
        Me.imgMenu.Images.SetKeyName(36, "emailAttachment_1.png")
        Me.imgMenu.Images.SetKeyName(37, "Personal_Task_16.png")
        Me.imgMenu.Images.SetKeyName(38, "TaskOut_16.png")
        Me.imgMenu.Images.SetKeyName(39, "NewTask.png")
        Me.imgMenu.Images.SetKeyName(40, "DelTask.png")
        Me.imgMenu.Images.SetKeyName(41, "EditTask.png")
        Me.imgMenu.Images.SetKeyName(42, "markdone.png")
        Me.imgMenu.Images.SetKeyName(43, "PriorityTask.png")
        Me.imgMenu.Images.SetKeyName(44, "logout.png")
        Me.imgMenu.Images.SetKeyName(45, "short.ico")
        Me.imgMenu.Images.SetKeyName(46, "create_link2.png")
        Me.imgMenu.Images.SetKeyName(47, "PDFOptions_16.png")
        Me.imgMenu.Images.SetKeyName(48, "import_setting.png")
        Me.imgMenu.Images.SetKeyName(49, "UndoneTask.png")
        Me.imgMenu.Images.SetKeyName(50, "versionHistory_1.png")
        Me.imgMenu.Images.SetKeyName(51, "deldoc_16.png")
        Me.imgMenu.Images.SetKeyName(52, "redefineSearch1.png")
        Me.imgMenu.Images.SetKeyName(53, "SaveSearch.png")
        Me.imgMenu.Images.SetKeyName(54, "editsearch-1.png")
        Me.imgMenu.Images.SetKeyName(55, "savesearchlock1.png")
        Me.imgMenu.Images.SetKeyName(56, "properties.png")
        Me.imgMenu.Images.SetKeyName(57, "tif2pdf.png")
        Me.imgMenu.Images.SetKeyName(58, "down.png")
        Me.imgMenu.Images.SetKeyName(59, "up.png")
        Me.imgMenu.Images.SetKeyName(60, "retention_03.png")
        Me.imgMenu.Images.SetKeyName(61, "record-small.png")
        Me.imgMenu.Images.SetKeyName(62, "Options.png")
        Me.imgMenu.Images.SetKeyName(63, "AdvSearch.png")
        Me.imgMenu.Images.SetKeyName(64, "export.png")
        Me.imgMenu.Images.SetKeyName(65, "csv.png")
        Me.imgMenu.Images.SetKeyName(66, "pdf.png")
        Me.imgMenu.Images.SetKeyName(67, "xls.png")
        Me.imgMenu.Images.SetKeyName(68, "xlsx.png")
        Me.imgMenu.Images.SetKeyName(69, "xml.png")
        Me.imgMenu.Images.SetKeyName(70, "SaveAs.png")
        '
        'XtraForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(811, 457)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "XtraForm1"
        Me.Text = "XtraForm1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.AxPXV_Control1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomTrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomTrackBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ZoomTrackBarControl1 As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents btncut As System.Windows.Forms.Button
    Friend WithEvents btncopy As System.Windows.Forms.Button
    Friend WithEvents btnpaste As System.Windows.Forms.Button
    Friend WithEvents DvViewer1 As DVImageViewer.DVViewer
    Friend WithEvents imgMenu As DevExpress.Utils.ImageCollection
    Friend WithEvents CheckedListBoxControl1 As DevExpress.XtraEditors.CheckedListBoxControl
    Friend AxPXV_Control1 As AxPDFXEdit.AxPXV_Control
    Friend WithEvents ProfileProperty1 As ProfileProperty.ProfileProperty
    Friend WithEvents Button17 As System.Windows.Forms.Button
End Class
