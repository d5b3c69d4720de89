<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinkFiles
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLinkFiles))
        Me.gdLinkTo = New DevExpress.XtraGrid.GridControl()
        Me.gvLinkTo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblFilename = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit()
        CType(Me.gdLinkTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvLinkTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gdLinkTo
        '
        resources.ApplyResources(Me.gdLinkTo, "gdLinkTo")
        Me.gdLinkTo.MainView = Me.gvLinkTo
        Me.gdLinkTo.Name = "gdLinkTo"
        Me.gdLinkTo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLinkTo})
        '
        'gvLinkTo
        '
        Me.gvLinkTo.GridControl = Me.gdLinkTo
        Me.gvLinkTo.Name = "gvLinkTo"
        Me.gvLinkTo.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvLinkTo.OptionsBehavior.Editable = False
        Me.gvLinkTo.OptionsCustomization.AllowColumnMoving = False
        Me.gvLinkTo.OptionsCustomization.AllowFilter = False
        Me.gvLinkTo.OptionsCustomization.AllowGroup = False
        Me.gvLinkTo.OptionsMenu.EnableColumnMenu = False
        Me.gvLinkTo.OptionsMenu.EnableFooterMenu = False
        Me.gvLinkTo.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvLinkTo.OptionsView.ShowGroupPanel = False
        Me.gvLinkTo.OptionsView.ShowIndicator = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'lblFilename
        '
        Me.lblFilename.Appearance.Font = CType(resources.GetObject("lblFilename.Appearance.Font"), System.Drawing.Font)
        Me.lblFilename.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblFilename, "lblFilename")
        Me.lblFilename.Name = "lblFilename"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtFileName
        '
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Properties.ReadOnly = True
        '
        'frmLinkFiles
        '
        Me.AcceptButton = Me.cmdCancel
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.gdLinkTo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLinkFiles"
        Me.ShowInTaskbar = False
        CType(Me.gdLinkTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvLinkTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdLinkTo As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLinkTo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblFilename As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFileName As DevExpress.XtraEditors.TextEdit
#End Region
End Class
