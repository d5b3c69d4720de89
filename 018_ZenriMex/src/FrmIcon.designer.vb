<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIcon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIcon))
        Me.cmdIconRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdIconAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdIconRemove
        '
        resources.ApplyResources(Me.cmdIconRemove, "cmdIconRemove")
        Me.cmdIconRemove.Name = "cmdIconRemove"
        '
        'cmdIconAdd
        '
        resources.ApplyResources(Me.cmdIconAdd, "cmdIconAdd")
        Me.cmdIconAdd.Name = "cmdIconAdd"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        resources.ApplyResources(Me.pnlIcon, "pnlIcon")
        Me.pnlIcon.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlIcon.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlIcon.Name = "pnlIcon"
        '
        'gdIcon
        '
        resources.ApplyResources(Me.gdIcon, "gdIcon")
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Vertical
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFieldHints = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        '
        'lblIcon
        '
        Me.lblIcon.AllowHtmlString = True
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblIcon.Appearance.Options.UseBackColor = True
        Me.lblIcon.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblIcon, "lblIcon")
        Me.lblIcon.Name = "lblIcon"
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'FrmIcon
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdOk
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblIcon)
        Me.Controls.Add(Me.pnlIcon)
        Me.Controls.Add(Me.cmdIconRemove)
        Me.Controls.Add(Me.cmdIconAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmIcon"
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdIconRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdIconAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIcon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
End Class
