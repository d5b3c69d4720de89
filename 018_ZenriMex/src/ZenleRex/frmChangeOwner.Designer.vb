Imports ZenriMex
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeOwner
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gdUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUsers As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtowner As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cbxFolderFiles As DevExpress.XtraEditors.CheckEdit
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.gdUsers = New DevExpress.XtraGrid.GridControl
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.cbxFolderFiles = New DevExpress.XtraEditors.CheckEdit
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.txtowner = New DevExpress.XtraEditors.TextEdit
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFolderFiles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtowner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Current Owner:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Select New Owner:"
        '
        'gdUsers
        '
        Me.gdUsers.EmbeddedNavigator.Name = ""
        Me.gdUsers.Location = New System.Drawing.Point(16, 80)
        Me.gdUsers.MainView = Me.gvUsers
        Me.gdUsers.Name = "gdUsers"
        Me.gdUsers.Size = New System.Drawing.Size(280, 152)
        Me.gdUsers.TabIndex = 2
        Me.gdUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUsers})
        '
        'gvUsers
        '
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.Name = "gvUsers"
        Me.gvUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvUsers.OptionsCustomization.AllowColumnResizing = False
        Me.gvUsers.OptionsCustomization.AllowFilter = False
        Me.gvUsers.OptionsCustomization.AllowGroup = False
        Me.gvUsers.OptionsCustomization.AllowSort = False
        Me.gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUsers.OptionsView.ShowIndicator = False
        '
        'cbxFolderFiles
        '
        Me.cbxFolderFiles.Location = New System.Drawing.Point(16, 240)
        Me.cbxFolderFiles.Name = "cbxFolderFiles"
        Me.cbxFolderFiles.Properties.Caption = " Apply to subfolders and files"
        Me.cbxFolderFiles.Size = New System.Drawing.Size(168, 19)
        Me.cbxFolderFiles.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(136, 280)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(221, 280)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'txtowner
        '
        Me.txtowner.Location = New System.Drawing.Point(128, 16)
        Me.txtowner.Name = "txtowner"
        Me.txtowner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtowner.Properties.Appearance.Options.UseBackColor = True
        Me.txtowner.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtowner.Properties.ReadOnly = True
        Me.txtowner.Size = New System.Drawing.Size(168, 20)
        Me.txtowner.TabIndex = 0
        '
        'frmChangeOwner
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(314, 325)
        Me.Controls.Add(Me.txtowner)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cbxFolderFiles)
        Me.Controls.Add(Me.gdUsers)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeOwner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Owner"
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFolderFiles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtowner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rpiuserchkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
