<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkflow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkflow))
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.CtlWFClient = New dvWorkflow.ctlWorkflow()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.ctrShowHistory = New dvWFHistory.dvWFHistory()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'CtlWFClient
        '
        Me.CtlWFClient.chk = Me.RepositoryItemCheckEdit1
        Me.CtlWFClient.ConnectionString = ""
        Me.CtlWFClient.ControlUseAt = dvWorkflow.mainmodule.UseAt.Melranex
        Me.CtlWFClient.HtmlFileLocation = Nothing
        resources.ApplyResources(Me.CtlWFClient, "CtlWFClient")
        Me.CtlWFClient.Name = "CtlWFClient"
        Me.CtlWFClient.UserID = Nothing
        '
        'GroupControl3
        '
        Me.GroupControl3.AllowHtmlText = True
        Me.GroupControl3.Controls.Add(Me.LabelControl11)
        Me.GroupControl3.Controls.Add(Me.ctrShowHistory)
        resources.ApplyResources(Me.GroupControl3, "GroupControl3")
        Me.GroupControl3.Name = "GroupControl3"
        '
        'LabelControl11
        '
        resources.ApplyResources(Me.LabelControl11, "LabelControl11")
        Me.LabelControl11.Name = "LabelControl11"
        '
        'ctrShowHistory
        '
        resources.ApplyResources(Me.ctrShowHistory, "ctrShowHistory")
        Me.ctrShowHistory.ConnectionString = ""
        Me.ctrShowHistory.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Users
        Me.ctrShowHistory.ControlUseAt = dvWFHistory.dvWFHistory.UseAt.Melranex
        Me.ctrShowHistory.FileID = ""
        Me.ctrShowHistory.LogViewMode = dvWFHistory.ViewMode.Summary_User
        Me.ctrShowHistory.Name = "ctrShowHistory"
        Me.ctrShowHistory.UserID = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'frmWorkflow
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.CtlWFClient)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWorkflow"
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlWFClient As dvWorkflow.ctlWorkflow
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ctrShowHistory As dvWFHistory.dvWFHistory
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
End Class
