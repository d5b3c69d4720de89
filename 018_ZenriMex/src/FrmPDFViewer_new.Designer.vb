Imports System.IO

Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the viewer on a document read into ms. strFileNamePath is the document's name path
    ''' (parent folder and file name), strFlId its ID. blnDisable turns browsing through the other
    ''' pictures of the main grid off (a version, a task document or a list of IDs);
    ''' blnShowAnnotation is False for a document opened from its own ID path.
    ''' </summary>
    Public Sub New(ByVal strFileNamePath As String, ByVal strFlId As String, ByVal ms As MemoryStream, ByVal blnDisable As Boolean, ByVal blnShowAnnotation As Boolean)
        MyBase.New()
        strflname = strFileNamePath
        strFileName = Path.GetFileName(strFileNamePath)
        strFileId = strFlId
        memorystreamPDFViewer = ms
        blndisable = blnDisable
        ext = Path.GetExtension(strFileNamePath)
        arrPictureFiles = New ArrayList
        arrNotes = New ArrayList
        arrSecurityID = New ArrayList
        arrOwnerID = New ArrayList
        arrDesc = New ArrayList
        InitializeComponent()
        ' The viewer's extensions and the ids of its bars and panes, which its load and commands use.
        uiInst = CType(pdfctrl.Inst.GetExtension("UIX"), PDFXEdit.IUIX_Inst)
        fsInst = CType(pdfctrl.Inst.GetExtension("AFS"), PDFXEdit.IAFS_Inst)
        nIDS = PdfXChangeIDs(pdfctrl.Inst)
        Me.Text = My.Resources.frmPDFViewerTitle & " - " & strflname.Substring(strflname.LastIndexOf("\") + 1)
        AddHandler Me.Load, AddressOf FrmViewer_new_Load
        AddHandler Me.FormClosing, AddressOf FrmViewer_new_FormClosing
        AddHandler Me.KeyDown, AddressOf FrmPDFViewer_new_KeyDown
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pdfctrl = New AxPDFXEdit.AxPXV_Control()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.dcProfileProp = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.grpDesc = New DevExpress.XtraEditors.GroupControl()
        Me.MemoDesc = New DevExpress.XtraEditors.MemoEdit()
        Me.cmdEditDesc = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCloseDesc = New DevExpress.XtraEditors.SimpleButton()
        Me.SplitterControl2 = New DevExpress.XtraEditors.SplitterControl()
        Me.DocNotesWindow = New ZenriMex.ctlDocumentNotes()
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.ProfileWindow = New DevExpress.XtraEditors.GroupControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCloseProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.ProfileProperties1 = New ProfileProperty.ProfileProperty()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.tbtnFilename = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tbtnRename = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPrevPict = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNextPict = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.imglstPreview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.pdfctrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dcProfileProp.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.grpDesc.SuspendLayout()
        Me.ProfileWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'pdfctrl
        '
        Me.pdfctrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pdfctrl.Name = "pdfctrl"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnFilename, Me.tbtnRename, Me.tbtnPrevPict, Me.tbtnNextPict})
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemMemoEdit1})
        '
        'Bar3
        '
        Me.Bar3.BarName = "Tools"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFilename), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRename), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPict, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPict)})
        Me.Bar3.Text = "Tools"
        '
        'tbtnFilename
        '
        Me.tbtnFilename.Caption = "File name"
        Me.tbtnFilename.Edit = Me.RepositoryItemTextEdit1
        Me.tbtnFilename.Id = 0
        Me.tbtnFilename.Name = "tbtnFilename"
        Me.tbtnFilename.Width = 300
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'tbtnRename
        '
        Me.tbtnRename.Caption = "Rename"
        Me.tbtnRename.Id = 1
        Me.tbtnRename.Name = "tbtnRename"
        '
        'tbtnPrevPict
        '
        Me.tbtnPrevPict.Caption = "Previous"
        Me.tbtnPrevPict.Id = 2
        Me.tbtnPrevPict.Name = "tbtnPrevPict"
        '
        'tbtnNextPict
        '
        Me.tbtnNextPict.Caption = "Next"
        Me.tbtnNextPict.Id = 3
        Me.tbtnNextPict.Name = "tbtnNextPict"
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dcProfileProp})
        '
        'dcProfileProp
        '
        Me.dcProfileProp.Controls.Add(Me.DockPanel1_Container)
        Me.dcProfileProp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dcProfileProp.ID = New System.Guid("6d4e2b71-5c3a-4f0e-9a51-2f7c8e1b4d93")
        Me.dcProfileProp.Name = "dcProfileProp"
        Me.dcProfileProp.OriginalSize = New System.Drawing.Size(275, 200)
        Me.dcProfileProp.Size = New System.Drawing.Size(275, 600)
        Me.dcProfileProp.Text = "Properties"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.DocNotesWindow)
        Me.DockPanel1_Container.Controls.Add(Me.SplitterControl2)
        Me.DockPanel1_Container.Controls.Add(Me.grpDesc)
        Me.DockPanel1_Container.Controls.Add(Me.SplitterControl1)
        Me.DockPanel1_Container.Controls.Add(Me.ProfileWindow)
        Me.DockPanel1_Container.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'ProfileWindow
        '
        Me.ProfileWindow.Controls.Add(Me.ProfileProperties1)
        Me.ProfileWindow.Controls.Add(Me.btnCancel)
        Me.ProfileWindow.Controls.Add(Me.btnSaveProfile)
        Me.ProfileWindow.Controls.Add(Me.cmdEditProfile)
        Me.ProfileWindow.Controls.Add(Me.cmdCloseProfile)
        Me.ProfileWindow.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProfileWindow.Name = "ProfileWindow"
        Me.ProfileWindow.Size = New System.Drawing.Size(275, 260)
        Me.ProfileWindow.Text = "Profile"
        '
        'cmdCloseProfile
        '
        Me.cmdCloseProfile.Location = New System.Drawing.Point(250, 2)
        Me.cmdCloseProfile.Name = "cmdCloseProfile"
        Me.cmdCloseProfile.Size = New System.Drawing.Size(20, 18)
        Me.cmdCloseProfile.Text = "X"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.Location = New System.Drawing.Point(226, 2)
        Me.cmdEditProfile.Name = "cmdEditProfile"
        Me.cmdEditProfile.Size = New System.Drawing.Size(20, 18)
        Me.cmdEditProfile.Text = "E"
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.Location = New System.Drawing.Point(2, 22)
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.Size = New System.Drawing.Size(271, 200)
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.Location = New System.Drawing.Point(112, 228)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.Size = New System.Drawing.Size(75, 24)
        Me.btnSaveProfile.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(193, 228)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.Text = "Cancel"
        '
        'SplitterControl1
        '
        Me.SplitterControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.Size = New System.Drawing.Size(275, 5)
        Me.SplitterControl1.TabStop = False
        '
        'grpDesc
        '
        Me.grpDesc.Controls.Add(Me.MemoDesc)
        Me.grpDesc.Controls.Add(Me.cmdEditDesc)
        Me.grpDesc.Controls.Add(Me.cmdCloseDesc)
        Me.grpDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDesc.Name = "grpDesc"
        Me.grpDesc.Size = New System.Drawing.Size(275, 120)
        Me.grpDesc.Text = "Description"
        '
        'MemoDesc
        '
        Me.MemoDesc.Location = New System.Drawing.Point(2, 22)
        Me.MemoDesc.Name = "MemoDesc"
        Me.MemoDesc.Properties.AcceptsReturn = False
        Me.MemoDesc.Properties.MaxLength = 490
        Me.MemoDesc.Properties.ReadOnly = True
        Me.MemoDesc.Size = New System.Drawing.Size(271, 96)
        '
        'cmdEditDesc
        '
        Me.cmdEditDesc.Location = New System.Drawing.Point(226, 2)
        Me.cmdEditDesc.Name = "cmdEditDesc"
        Me.cmdEditDesc.Size = New System.Drawing.Size(20, 18)
        Me.cmdEditDesc.Text = "E"
        '
        'cmdCloseDesc
        '
        Me.cmdCloseDesc.Location = New System.Drawing.Point(250, 2)
        Me.cmdCloseDesc.Name = "cmdCloseDesc"
        Me.cmdCloseDesc.Size = New System.Drawing.Size(20, 18)
        Me.cmdCloseDesc.Text = "X"
        '
        'SplitterControl2
        '
        Me.SplitterControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.Size = New System.Drawing.Size(275, 5)
        Me.SplitterControl2.TabStop = False
        '
        'DocNotesWindow
        '
        Me.DocNotesWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocNotesWindow.EnableEditButton = True
        Me.DocNotesWindow.IsMainForm = False
        Me.DocNotesWindow.Name = "DocNotesWindow"
        '
        'imglstPreview
        '
        Me.imglstPreview.ImageSize = New System.Drawing.Size(16, 16)
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'FrmPDFViewer_new
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.pdfctrl)
        Me.Controls.Add(Me.dcProfileProp)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "FrmPDFViewer_new"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pdfctrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dcProfileProp.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.grpDesc.ResumeLayout(False)
        Me.ProfileWindow.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
