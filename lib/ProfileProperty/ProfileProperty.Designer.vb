<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProfileProperty

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then components.Dispose()
                If _objDB IsNot Nothing Then _objDB.Dispose()
                _objDB = Nothing
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl()
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl()
        Me.lkpProfile = New DevExpress.XtraEditors.LookUpEdit()
        Me.btnFavProfiles = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAICapture = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlLinks = New DevExpress.XtraEditors.PanelControl()
        Me.lnkProfile = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lnkFavorite = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.mnuFavorites = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuspendLayout()
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.lkpProfile)
        Me.pnlProfile.Controls.Add(Me.btnFavProfiles)
        Me.pnlProfile.Controls.Add(Me.btnAICapture)
        Me.pnlProfile.Controls.Add(Me.lblProfile)
        Me.pnlProfile.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlProfile.Height = 26
        Me.pnlProfile.Name = "pnlProfile"
        '
        'lblProfile
        '
        Me.lblProfile.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblProfile.Width = 50
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Text = "Profile"
        '
        'lkpProfile
        '
        Me.lkpProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lkpProfile.Name = "lkpProfile"
        Me.lkpProfile.Properties.NullText = ""
        '
        'btnFavProfiles
        '
        Me.btnFavProfiles.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnFavProfiles.Width = 26
        Me.btnFavProfiles.Name = "btnFavProfiles"
        Me.btnFavProfiles.Text = "*"
        Me.btnFavProfiles.Visible = False
        '
        'btnAICapture
        '
        Me.btnAICapture.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnAICapture.Width = 30
        Me.btnAICapture.Name = "btnAICapture"
        Me.btnAICapture.Text = "AI"
        Me.btnAICapture.Visible = False
        '
        'pnlLinks
        '
        Me.pnlLinks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlLinks.Controls.Add(Me.lnkFavorite)
        Me.pnlLinks.Controls.Add(Me.lnkProfile)
        Me.pnlLinks.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLinks.Height = 20
        Me.pnlLinks.Name = "pnlLinks"
        '
        'lnkProfile
        '
        Me.lnkProfile.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnkProfile.EditValue = "Open profile"
        Me.lnkProfile.Name = "lnkProfile"
        Me.lnkProfile.Visible = False
        '
        'lnkFavorite
        '
        Me.lnkFavorite.Dock = System.Windows.Forms.DockStyle.Right
        Me.lnkFavorite.EditValue = "Add to favorites"
        Me.lnkFavorite.Name = "lnkFavorite"
        Me.lnkFavorite.Visible = False
        '
        'gdProfile
        '
        Me.gdProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        Me.gvProfile.OptionsCustomization.AllowGroup = False
        Me.gvProfile.OptionsBehavior.Editable = False
        '
        'mnuFavorites
        '
        Me.mnuFavorites.Name = "mnuFavorites"
        '
        'ProfileProperty
        '
        Me.Controls.Add(Me.gdProfile)
        Me.Controls.Add(Me.pnlLinks)
        Me.Controls.Add(Me.pnlProfile)
        Me.Name = "ProfileProperty"
        Me.Size = New System.Drawing.Size(300, 250)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents pnlProfile As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    ''' <summary>The profiles the location offers; EditValue is the chosen PROFILEID.</summary>
    Public WithEvents lkpProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents btnFavProfiles As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAICapture As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlLinks As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lnkProfile As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lnkFavorite As DevExpress.XtraEditors.HyperLinkEdit
    ''' <summary>The grid of the chosen profile's properties (dtProp).</summary>
    Public WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Public WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents mnuFavorites As System.Windows.Forms.ContextMenuStrip

End Class
