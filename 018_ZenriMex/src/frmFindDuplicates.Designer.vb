<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindDuplicates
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFindDuplicates))
        Dim EditorButtionImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtionImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.DvListExportas1 = New dvListExportAs.dvListExportas()
        Me.gdFiles = New DevExpress.XtraGrid.GridControl()
        Me.gvFiles = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdDuplicateby = New DevExpress.XtraEditors.RadioGroup()
        Me.txtDocsLocation = New DevExpress.XtraEditors.ButtonEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnFind = New DevExpress.XtraEditors.SimpleButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.miView = New DevExpress.XtraBars.BarButtonItem()
        Me.miOpenLoc = New DevExpress.XtraBars.BarButtonItem()
        Me.miDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.popupFile = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.gdFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.rdDuplicateby.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DvListExportas1
        '
        resources.ApplyResources(Me.DvListExportas1, "DvListExportas1")
        Me.DvListExportas1.ExpandAll = False
        Me.DvListExportas1.ExportFileName = "DuplicateFileList"
        Me.DvListExportas1.GrdPrint = Me.gdFiles
        Me.DvListExportas1.Name = "DvListExportas1"
        '
        'gdFiles
        '
        resources.ApplyResources(Me.gdFiles, "gdFiles")
        Me.gdFiles.MainView = Me.gvFiles
        Me.gdFiles.Name = "gdFiles"
        Me.gdFiles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFiles})
        '
        'gvFiles
        '
        Me.gvFiles.Appearance.GroupPanel.Font = CType(resources.GetObject("gvFiles.Appearance.GroupPanel.Font"), System.Drawing.Font)
        Me.gvFiles.Appearance.GroupPanel.ForeColor = System.Drawing.Color.Black
        Me.gvFiles.Appearance.GroupPanel.Options.UseFont = True
        Me.gvFiles.Appearance.GroupPanel.Options.UseForeColor = True
        Me.gvFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvFiles.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvFiles.GridControl = Me.gdFiles
        Me.gvFiles.Name = "gvFiles"
        Me.gvFiles.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvFiles.OptionsBehavior.Editable = False
        Me.gvFiles.OptionsCustomization.AllowColumnMoving = False
        Me.gvFiles.OptionsCustomization.AllowGroup = False
        Me.gvFiles.OptionsFind.ShowCloseButton = False
        Me.gvFiles.OptionsMenu.EnableColumnMenu = False
        Me.gvFiles.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvFiles.OptionsNavigation.UseTabKey = False
        Me.gvFiles.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvFiles.OptionsView.ColumnAutoWidth = False
        Me.gvFiles.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvFiles.OptionsView.ShowGroupPanel = False
        Me.gvFiles.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvFiles.OptionsView.ShowIndicator = False
        Me.gvFiles.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.gdFiles)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.Label1)
        Me.PanelControl2.Controls.Add(Me.rdDuplicateby)
        Me.PanelControl2.Controls.Add(Me.txtDocsLocation)
        Me.PanelControl2.Controls.Add(Me.Label7)
        Me.PanelControl2.Controls.Add(Me.btnFind)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rdDuplicateby
        '
        resources.ApplyResources(Me.rdDuplicateby, "rdDuplicateby")
        Me.rdDuplicateby.Name = "rdDuplicateby"
        Me.rdDuplicateby.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdDuplicateby.Properties.Appearance.Options.UseBackColor = True
        Me.rdDuplicateby.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdDuplicateby.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdDuplicateby.Properties.Items"), resources.GetString("rdDuplicateby.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdDuplicateby.Properties.Items2"), resources.GetString("rdDuplicateby.Properties.Items3"))})
        '
        'txtDocsLocation
        '
        resources.ApplyResources(Me.txtDocsLocation, "txtDocsLocation")
        Me.txtDocsLocation.Name = "txtDocsLocation"
        Me.txtDocsLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtDocsLocation.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtDocsLocation.Properties.Buttons1"), CType(resources.GetObject("txtDocsLocation.Properties.Buttons2"), Integer), CType(resources.GetObject("txtDocsLocation.Properties.Buttons3"), Boolean), CType(resources.GetObject("txtDocsLocation.Properties.Buttons4"), Boolean), CType(resources.GetObject("txtDocsLocation.Properties.Buttons5"), Boolean), EditorButtionImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("txtDocsLocation.Properties.Buttons6"), resources.GetString("txtDocsLocation.Properties.Buttons7"), CType(resources.GetObject("txtDocsLocation.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtDocsLocation.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("txtDocsLocation.Properties.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("txtDocsLocation.Properties.Buttons11"), CType(resources.GetObject("txtDocsLocation.Properties.Buttons12"), Integer), CType(resources.GetObject("txtDocsLocation.Properties.Buttons13"), Boolean), CType(resources.GetObject("txtDocsLocation.Properties.Buttons14"), Boolean), CType(resources.GetObject("txtDocsLocation.Properties.Buttons15"), Boolean), EditorButtionImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("txtDocsLocation.Properties.Buttons16"), resources.GetString("txtDocsLocation.Properties.Buttons17"), CType(resources.GetObject("txtDocsLocation.Properties.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("txtDocsLocation.Properties.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'btnFind
        '
        resources.ApplyResources(Me.btnFind, "btnFind")
        Me.btnFind.Name = "btnFind"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miView, Me.miOpenLoc, Me.miDelete})
        Me.BarManager1.MaxItemId = 3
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
        'miView
        '
        resources.ApplyResources(Me.miView, "miView")
        Me.miView.Id = 0
        Me.miView.Name = "miView"
        '
        'miOpenLoc
        '
        resources.ApplyResources(Me.miOpenLoc, "miOpenLoc")
        Me.miOpenLoc.Id = 1
        Me.miOpenLoc.Name = "miOpenLoc"
        '
        'miDelete
        '
        resources.ApplyResources(Me.miDelete, "miDelete")
        Me.miDelete.Id = 2
        Me.miDelete.Name = "miDelete"
        '
        'popupFile
        '
        Me.popupFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miView), New DevExpress.XtraBars.LinkPersistInfo(Me.miOpenLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.miDelete, True)})
        Me.popupFile.Manager = Me.BarManager1
        Me.popupFile.Name = "popupFile"
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'frmFindDuplicates
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnOK
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.DvListExportas1)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.MinimizeBox = False
        Me.Name = "frmFindDuplicates"
        Me.ShowInTaskbar = False
        CType(Me.gdFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.rdDuplicateby.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocsLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DvListExportas1 As dvListExportAs.dvListExportas
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdFiles As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFiles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtDocsLocation As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnFind As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdDuplicateby As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents miView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miOpenLoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
End Class
