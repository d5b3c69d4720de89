<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSignRequest_history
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignRequest_history))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lblToken = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.tknfilename = New DevExpress.XtraEditors.TokenEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.dtExpiry = New DevExpress.XtraEditors.DateEdit()
        Me.txtpswd = New DevExpress.XtraEditors.TextEdit()
        Me.chkExpiry = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPassword = New DevExpress.XtraEditors.CheckEdit()
        Me.lblcreated_date = New DevExpress.XtraEditors.LabelControl()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblsender = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.DvListExportas1 = New dvListExportAs.dvListExportas()
        Me.gdEventLog = New DevExpress.XtraGrid.GridControl()
        Me.gvEventLog = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tbtnOpenLocation = New DevExpress.XtraBars.BarButtonItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.tknfilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtExpiry.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtpswd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdEventLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEventLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.lblToken)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.tknfilename)
        Me.PanelControl1.Controls.Add(Me.dtExpiry)
        Me.PanelControl1.Controls.Add(Me.txtpswd)
        Me.PanelControl1.Controls.Add(Me.chkExpiry)
        Me.PanelControl1.Controls.Add(Me.chkPassword)
        Me.PanelControl1.Controls.Add(Me.lblcreated_date)
        Me.PanelControl1.Controls.Add(Me.lblStatus)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.lblsender)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'lblToken
        '
        resources.ApplyResources(Me.lblToken, "lblToken")
        Me.lblToken.Name = "lblToken"
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'LabelControl6
        '
        Me.LabelControl6.AllowHtmlString = True
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'tknfilename
        '
        resources.ApplyResources(Me.tknfilename, "tknfilename")
        Me.tknfilename.Name = "tknfilename"
        Me.tknfilename.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tknfilename.Properties.Appearance.Options.UseBackColor = True
        Me.tknfilename.Properties.AutoHeightMode = DevExpress.XtraEditors.TokenEditAutoHeightMode.Expand
        Me.tknfilename.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tknfilename.Properties.DeleteTokenOnGlyphClick = DevExpress.Utils.DefaultBoolean.[False]
        Me.tknfilename.Properties.MaxExpandLines = 1
        Me.tknfilename.Properties.ReadOnly = True
        Me.tknfilename.Properties.Separators.AddRange(New String() {",", ";"})
        Me.tknfilename.Properties.ShowTokenGlyph = False
        Me.tknfilename.ToolTipController = Me.ToolTipController1
        '
        'dtExpiry
        '
        resources.ApplyResources(Me.dtExpiry, "dtExpiry")
        Me.dtExpiry.Name = "dtExpiry"
        Me.dtExpiry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtExpiry.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtExpiry.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtExpiry.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'txtpswd
        '
        resources.ApplyResources(Me.txtpswd, "txtpswd")
        Me.txtpswd.Name = "txtpswd"
        Me.txtpswd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'chkExpiry
        '
        resources.ApplyResources(Me.chkExpiry, "chkExpiry")
        Me.chkExpiry.Name = "chkExpiry"
        Me.chkExpiry.Properties.Caption = resources.GetString("chkExpiry.Properties.Caption")
        '
        'chkPassword
        '
        resources.ApplyResources(Me.chkPassword, "chkPassword")
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Properties.Caption = resources.GetString("chkPassword.Properties.Caption")
        '
        'lblcreated_date
        '
        resources.ApplyResources(Me.lblcreated_date, "lblcreated_date")
        Me.lblcreated_date.Name = "lblcreated_date"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'lblsender
        '
        resources.ApplyResources(Me.lblsender, "lblsender")
        Me.lblsender.Name = "lblsender"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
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
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'DvListExportas1
        '
        resources.ApplyResources(Me.DvListExportas1, "DvListExportas1")
        Me.DvListExportas1.ExpandAll = False
        Me.DvListExportas1.ExportFileName = "Melranex"
        Me.DvListExportas1.GrdPrint = Me.gdEventLog
        Me.DvListExportas1.Name = "DvListExportas1"
        '
        'gdEventLog
        '
        resources.ApplyResources(Me.gdEventLog, "gdEventLog")
        Me.gdEventLog.MainView = Me.gvEventLog
        Me.gdEventLog.Name = "gdEventLog"
        Me.gdEventLog.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEventLog})
        '
        'gvEventLog
        '
        Me.gvEventLog.GridControl = Me.gdEventLog
        Me.gvEventLog.Name = "gvEventLog"
        Me.gvEventLog.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvEventLog.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvEventLog.OptionsBehavior.Editable = False
        Me.gvEventLog.OptionsBehavior.ReadOnly = True
        Me.gvEventLog.OptionsCustomization.AllowColumnMoving = False
        Me.gvEventLog.OptionsCustomization.AllowGroup = False
        Me.gvEventLog.OptionsCustomization.AllowMergedGrouping = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvEventLog.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvEventLog.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEventLog.OptionsView.ShowGroupPanel = False
        Me.gvEventLog.OptionsView.ShowIndicator = False
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnOpenLocation)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'tbtnOpenLocation
        '
        resources.ApplyResources(Me.tbtnOpenLocation, "tbtnOpenLocation")
        Me.tbtnOpenLocation.Id = 0
        Me.tbtnOpenLocation.Name = "tbtnOpenLocation"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnOpenLocation})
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
        'frmSignRequest_history
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.DvListExportas1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gdEventLog)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSignRequest_history"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.tknfilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtExpiry.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtpswd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdEventLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEventLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtExpiry As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtpswd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkExpiry As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPassword As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblcreated_date As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblsender As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DvListExportas1 As dvListExportAs.dvListExportas
    Friend WithEvents tknfilename As DevExpress.XtraEditors.TokenEdit
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnOpenLocation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdEventLog As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEventLog As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblToken As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
End Class
