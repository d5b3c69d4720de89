' Designer half of a DevExpress form that hosts a PDF-XChange ActiveX editor beside a panel docked
' on the right. InitializeComponent builds that panel from three areas: a read-only description
' memo limited to 490 characters, a document-notes control, and a profile-properties editor. The
' areas are separated by splitters and each has its own edit and close buttons. The fields after
' the controls hold per-document state, such as the file path, the in-memory file bytes, the
' parent-ID paths and the check-out mode, along with the PDF SDK's instance objects. Disposal runs
' through Dispose(Boolean), which the parameterless Dispose overload also calls.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container holds DockManager1, which InitializeComponent created with
        ' Me.components. The child controls, including pdfctrl and dcProfileProp, are released by
        ' the base Dispose through the Controls collection.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        ' frmOpVault is not added to the components container, so it has to be disposed here. This
        ' block runs only on the disposing path.
        If disposing AndAlso frmOpVault IsNot Nothing Then
            frmOpVault.Dispose()
        End If
        ' The base call comes last, so the owned objects are released before the form and its
        ' child controls.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPDFEditor_X))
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
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.pdfctrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dcProfileProp.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.grpDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDesc.SuspendLayout()
        CType(Me.MemoDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProfileWindow.SuspendLayout()
        Me.SuspendLayout()
        '
        'pdfctrl
        '
        resources.ApplyResources(Me.pdfctrl, "pdfctrl")
        Me.pdfctrl.Name = "pdfctrl"
        Me.pdfctrl.OcxState = CType(resources.GetObject("pdfctrl.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dcProfileProp})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane"})
        '
        'dcProfileProp
        '
        Me.dcProfileProp.Controls.Add(Me.DockPanel1_Container)
        Me.dcProfileProp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dcProfileProp.ID = New System.Guid("b7464c2f-9b16-4ffc-ad16-5c2500d42b16")
        resources.ApplyResources(Me.dcProfileProp, "dcProfileProp")
        Me.dcProfileProp.Name = "dcProfileProp"
        Me.dcProfileProp.OriginalSize = New System.Drawing.Size(275, 200)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.grpDesc)
        Me.DockPanel1_Container.Controls.Add(Me.SplitterControl2)
        Me.DockPanel1_Container.Controls.Add(Me.DocNotesWindow)
        Me.DockPanel1_Container.Controls.Add(Me.SplitterControl1)
        Me.DockPanel1_Container.Controls.Add(Me.ProfileWindow)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'grpDesc
        '
        Me.grpDesc.AppearanceCaption.Font = CType(resources.GetObject("grpDesc.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpDesc.AppearanceCaption.Options.UseFont = True
        Me.grpDesc.Controls.Add(Me.MemoDesc)
        Me.grpDesc.Controls.Add(Me.cmdEditDesc)
        Me.grpDesc.Controls.Add(Me.cmdCloseDesc)
        resources.ApplyResources(Me.grpDesc, "grpDesc")
        Me.grpDesc.Name = "grpDesc"
        '
        'MemoDesc
        '
        resources.ApplyResources(Me.MemoDesc, "MemoDesc")
        Me.MemoDesc.Name = "MemoDesc"
        Me.MemoDesc.Properties.AcceptsReturn = False
        Me.MemoDesc.Properties.MaxLength = 490
        Me.MemoDesc.Properties.ReadOnly = True
        Me.MemoDesc.Properties.ValidateOnEnterKey = True
        '
        'cmdEditDesc
        '
        Me.cmdEditDesc.AllowFocus = False
        resources.ApplyResources(Me.cmdEditDesc, "cmdEditDesc")
        Me.cmdEditDesc.Appearance.Font = CType(resources.GetObject("cmdEditDesc.Appearance.Font"), System.Drawing.Font)
        Me.cmdEditDesc.Appearance.Options.UseFont = True
        Me.cmdEditDesc.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditDesc.ImageOptions.Image = CType(resources.GetObject("cmdEditDesc.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdEditDesc.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdEditDesc.Name = "cmdEditDesc"
        '
        'cmdCloseDesc
        '
        resources.ApplyResources(Me.cmdCloseDesc, "cmdCloseDesc")
        Me.cmdCloseDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdCloseDesc.Appearance.Font = CType(resources.GetObject("cmdCloseDesc.Appearance.Font"), System.Drawing.Font)
        Me.cmdCloseDesc.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdCloseDesc.Appearance.Options.UseBackColor = True
        Me.cmdCloseDesc.Appearance.Options.UseFont = True
        Me.cmdCloseDesc.Appearance.Options.UseForeColor = True
        Me.cmdCloseDesc.Appearance.Options.UseTextOptions = True
        Me.cmdCloseDesc.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCloseDesc.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdCloseDesc.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdCloseDesc.ImageOptions.Image = CType(resources.GetObject("cmdCloseDesc.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdCloseDesc.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdCloseDesc.Name = "cmdCloseDesc"
        '
        'SplitterControl2
        '
        resources.ApplyResources(Me.SplitterControl2, "SplitterControl2")
        Me.SplitterControl2.Name = "SplitterControl2"
        Me.SplitterControl2.TabStop = False
        '
        'DocNotesWindow
        '
        Me.DocNotesWindow.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.DocNotesWindow, "DocNotesWindow")
        Me.DocNotesWindow.EnableEditButton = True
        Me.DocNotesWindow.FileFolderId = Nothing
        Me.DocNotesWindow.IsMainForm = False
        Me.DocNotesWindow.Name = "DocNotesWindow"
        Me.DocNotesWindow.Notes = Nothing
        Me.DocNotesWindow.OWNERID = Nothing
        Me.DocNotesWindow.SecurityID = Nothing
        Me.DocNotesWindow.Tag = ""
        '
        'SplitterControl1
        '
        resources.ApplyResources(Me.SplitterControl1, "SplitterControl1")
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.TabStop = False
        '
        'ProfileWindow
        '
        Me.ProfileWindow.Controls.Add(Me.btnCancel)
        Me.ProfileWindow.Controls.Add(Me.cmdEditProfile)
        Me.ProfileWindow.Controls.Add(Me.btnSaveProfile)
        Me.ProfileWindow.Controls.Add(Me.cmdCloseProfile)
        Me.ProfileWindow.Controls.Add(Me.ProfileProperties1)
        resources.ApplyResources(Me.ProfileWindow, "ProfileWindow")
        Me.ProfileWindow.Name = "ProfileWindow"
        '
        'btnCancel
        '
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        resources.ApplyResources(Me.cmdEditProfile, "cmdEditProfile")
        Me.cmdEditProfile.Appearance.Font = CType(resources.GetObject("cmdEditProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.ImageOptions.Image = CType(resources.GetObject("cmdEditProfile.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdEditProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdEditProfile.Name = "cmdEditProfile"
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.ImageOptions.Image = CType(resources.GetObject("btnSaveProfile.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnSaveProfile, "btnSaveProfile")
        Me.btnSaveProfile.Name = "btnSaveProfile"
        '
        'cmdCloseProfile
        '
        resources.ApplyResources(Me.cmdCloseProfile, "cmdCloseProfile")
        Me.cmdCloseProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdCloseProfile.Appearance.Font = CType(resources.GetObject("cmdCloseProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdCloseProfile.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdCloseProfile.Appearance.Options.UseBackColor = True
        Me.cmdCloseProfile.Appearance.Options.UseFont = True
        Me.cmdCloseProfile.Appearance.Options.UseForeColor = True
        Me.cmdCloseProfile.Appearance.Options.UseTextOptions = True
        Me.cmdCloseProfile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCloseProfile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdCloseProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdCloseProfile.ImageOptions.Image = CType(resources.GetObject("cmdCloseProfile.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdCloseProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdCloseProfile.Name = "cmdCloseProfile"
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.AddMinusCol_Not_Tabstop = True
        Me.ProfileProperties1.AllowEdit = False
        Me.ProfileProperties1.AutoFillInheritedProps = False
        Me.ProfileProperties1.blnFoldrProf = False
        Me.ProfileProperties1.ConString = ""
        Me.ProfileProperties1.Default_ProfileID = Nothing
        Me.ProfileProperties1.Desc = Nothing
        resources.ApplyResources(Me.ProfileProperties1, "ProfileProperties1")
        Me.ProfileProperties1.DyanmicProp = False
        Me.ProfileProperties1.DynamicFileName = False
        Me.ProfileProperties1.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.None
        Me.ProfileProperties1.FileName = Nothing
        Me.ProfileProperties1.FilenamePath = Nothing
        Me.ProfileProperties1.FillAllAvailableProfiles = True
        Me.ProfileProperties1.FlagID = CType(0S, Short)
        Me.ProfileProperties1.FolderNamePath = Nothing
        Me.ProfileProperties1.FolderPath = Nothing
        Me.ProfileProperties1.GridBorerStyle = False
        Me.ProfileProperties1.Mandatory_indexes = CType(resources.GetObject("ProfileProperties1.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.Notes = Nothing
        Me.ProfileProperties1.OCR = 0
        Me.ProfileProperties1.ProfileId = Nothing
        Me.ProfileProperties1.ProfProLostfocus = False
        Me.ProfileProperties1.RightPanelProfile = False
        Me.ProfileProperties1.Sectionid = Nothing
        Me.ProfileProperties1.Show_lkpProfile = True
        Me.ProfileProperties1.Show_profile_link = False
        Me.ProfileProperties1.ShowFavLink = False
        Me.ProfileProperties1.ShowFavProfilesButton = False
        Me.ProfileProperties1.ShowOnlyMandatoryRows = False
        Me.ProfileProperties1.struseremail = Nothing
        Me.ProfileProperties1.struserfullname = Nothing
        Me.ProfileProperties1.strUserID = Nothing
        Me.ProfileProperties1.strusername = Nothing
        Me.ProfileProperties1.WFID = Nothing
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmPDFEditor_X
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pdfctrl)
        Me.Controls.Add(Me.dcProfileProp)
        Me.Name = "frmPDFEditor_X"
        CType(Me.pdfctrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dcProfileProp.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.grpDesc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDesc.ResumeLayout(False)
        CType(Me.MemoDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProfileWindow.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' The viewer's designer settings come from the pdfctrl.OcxState resource rather than from
    ''' code, so changing them means editing the resource file.
    ''' </summary>
    Friend WithEvents pdfctrl As AxPDFXEdit.AxPXV_Control
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dcProfileProp As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ProfileWindow As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ProfileProperties1 As ProfileProperty.ProfileProperty
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents grpDesc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents MemoDesc As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditDesc As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseDesc As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents DocNotesWindow As ctlDocumentNotes
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Dim strfladrs As String ' file path
    Dim _FileMemorystream As System.IO.MemoryStream  'file in bytes
    Dim strFullParentIDPath As String
    Dim strFileName As String

    'Begin(SBONLINE-1275 10 Jan 2016)
    Dim strFullParentIDPathLnk As String
    'End(SBONLINE-1275 10 Jan 2016)
    Dim blnIsLink As Boolean
    ''' <summary>
    ''' This field is Public, so code outside the form can read it.
    ''' </summary>
    Public blnOpenCancelled As Boolean
    Dim strmode As String
    Dim blnPswdProt As Boolean
    Private _IsOpenFromExplorer As Boolean
    Dim OWNERID As Object, SEID As Object
    Dim eventIdActiveDocBeforeClose As Integer 'received when application goes to close 
    Dim evendidaskforsavedest As Integer ' ask for desctination folder
    Dim eventidAfterSave As Integer ' will receive when file is saved at destination location release the lock here
    Dim eventbeginPropDialog As Integer
    Dim eventbeforeShowContextMenu As Integer
    'END PDF
    Dim FileID As String
    Dim FileName As String
    Dim ParentID As String

    ''' <summary>
    ''' Because this field is declared WithEvents, handlers with Handles clauses on frmOpVault
    ''' attach whenever the field is assigned.
    ''' </summary>
    Private WithEvents frmOpVault As OpenVault.frmOpenvault
    Dim blnshowProf As Boolean, blnshownote As Boolean, blnshowdesc As Boolean
    Dim blnfromEventSaveDest As Boolean

    Dim PreviewSize As String
    Dim blnCheckIn As Boolean

    Dim Inst As PDFXEdit.PXV_Inst
    Public MainFrmCntforEditor As Integer
    Dim fCustomInitSDK As Boolean
    Public pxsInst As PDFXEdit.IPXS_Inst
    Public pxcInst As PDFXEdit.IPXC_Inst
    Public uiInst As PDFXEdit.IUIX_Inst
    Public fsInst As PDFXEdit.IAFS_Inst
    Public auxInst As PDFXEdit.IAUX_Inst
    Dim chmode As frmPDFEditor_X.CheckoutMode
    Public nIDS() As Integer
    Dim PdfEditorCommandHandlerobj As PdfEditorCommandHandler

#Region "Misc Functions"
    ''' <summary>
    ''' Takes the disposing path of Dispose(Boolean), releasing the components, frmOpVault and the
    ''' base form. It then tells the garbage collector to skip finalization for this form.
    ''' </summary>
    Public Overloads Sub Dispose()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

#End Region
End Class
