<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDropFolder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDropFolder))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.mnuAlwaysOnTop = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.mnuLarge = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuMedium = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuSmall = New DevExpress.XtraBars.BarCheckItem()
        Me.mnuBgColor = New DevExpress.XtraBars.BarButtonItem()
        Me.mnuExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.img28 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.img36 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.img44 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img44, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAlwaysOnTop), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuBgColor), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuExit, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'mnuAlwaysOnTop
        '
        Me.mnuAlwaysOnTop.Caption = "Always on Top"
        Me.mnuAlwaysOnTop.Id = 2
        Me.mnuAlwaysOnTop.Name = "mnuAlwaysOnTop"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Size"
        Me.BarSubItem1.Id = 3
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuLarge), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuMedium), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSmall)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'mnuLarge
        '
        Me.mnuLarge.Caption = "Large"
        Me.mnuLarge.Id = 6
        Me.mnuLarge.Name = "mnuLarge"
        '
        'mnuMedium
        '
        Me.mnuMedium.Caption = "Medium"
        Me.mnuMedium.Id = 5
        Me.mnuMedium.Name = "mnuMedium"
        '
        'mnuSmall
        '
        Me.mnuSmall.Caption = "Small"
        Me.mnuSmall.Id = 4
        Me.mnuSmall.Name = "mnuSmall"
        '
        'mnuBgColor
        '
        Me.mnuBgColor.Caption = "Background Color"
        Me.mnuBgColor.Id = 1
        Me.mnuBgColor.Name = "mnuBgColor"
        '
        'mnuExit
        '
        Me.mnuExit.Caption = "Disable Drop Folder"
        Me.mnuExit.Id = 0
        Me.mnuExit.Name = "mnuExit"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.mnuExit, Me.mnuBgColor, Me.mnuAlwaysOnTop, Me.BarSubItem1, Me.mnuSmall, Me.mnuMedium, Me.mnuLarge})
        Me.BarManager1.MaxItemId = 7
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(44, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 44)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(44, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 44)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(44, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 44)
        '
        'img28
        '
        Me.img28.ImageSize = New System.Drawing.Size(28, 28)
        Me.img28.ImageStream = CType(resources.GetObject("img28.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.img28.Images.SetKeyName(0, "DF-28.png")
        '
        'img36
        '
        Me.img36.ImageSize = New System.Drawing.Size(36, 36)
        Me.img36.ImageStream = CType(resources.GetObject("img36.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.img36.Images.SetKeyName(0, "DF-36.png")
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 15000
        '
        'img44
        '
        Me.img44.ImageSize = New System.Drawing.Size(44, 44)
        Me.img44.ImageStream = CType(resources.GetObject("img44.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.img44.Images.SetKeyName(0, "DF-44.png")
        '
        'frmDropFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Center
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(44, 44)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "frmDropFolder"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        ToolTipTitleItem2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        ToolTipTitleItem2.Appearance.Options.UseBackColor = True
        ToolTipTitleItem2.Text = "Melranex Drop Folder"
        ToolTipItem2.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[False]
        ToolTipItem2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        ToolTipItem2.Appearance.Options.UseBackColor = True
        ToolTipItem2.Text = "Drag and drop emails, attachments or any file here to save to Melranex."
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        SuperToolTip1.Items.Add(ToolTipItem2)
        Me.ToolTipController1.SetSuperTip(Me, SuperToolTip1)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img44, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mnuExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents img28 As DevExpress.Utils.ImageCollection
    Friend WithEvents img36 As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuAlwaysOnTop As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mnuSmall As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuMedium As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuLarge As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuBgColor As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents img44 As DevExpress.Utils.ImageCollection
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
