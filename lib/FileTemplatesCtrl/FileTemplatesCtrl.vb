Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The file templates new documents are made from (FILETEMPLATEMASTER, files in
''' FILETEMPLATEDETAILS) that StrUserID may use: the public ones and the user's own. Open (or a
''' double click) raises OpenDocumentClicked for the focused template; with ManageTemplate the
''' buttons Add, Edit and Delete raise AddButtonClicked, EditButtonClicked and DeleteButtonClicked
''' and the host does the work, then calls FillFileTemplate. The list is read when the control is
''' shown; without a ConString the program's own connection is used.
''' </summary>
Public Class FileTemplatesCtrl
    Inherits XtraUserControl

    ''' <summary>The template a button was pressed for and whether it is public.</summary>
    Public Class TemplateIdArg
        Inherits EventArgs
        Public Property TemplateId As String
        Public Property Visibility As Boolean
    End Class

    ''' <summary>The template to delete with what decides who may: its lock ("T"), owner and visibility.</summary>
    Public Class DeleteArg
        Inherits EventArgs
        Public Property TemplateId As String
        Public Property AllowedIt As String
        Public Property OwnerId As String
        Public Property Visibility As Boolean
    End Class

    Public Event AddButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EditButtonClicked(ByVal e As TemplateIdArg)
    Public Event DeleteButtonClicked(ByVal e As DeleteArg)
    Public Event OpenDocumentClicked(ByVal e As TemplateIdArg)

    Private ReadOnly gdTemplates As GridControl
    Private WithEvents gvTemplates As GridView
    Private WithEvents btnOpen As New SimpleButton With {.Text = "Open", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnAdd As New SimpleButton With {.Text = "Add", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnEdit As New SimpleButton With {.Text = "Edit", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnDelete As New SimpleButton With {.Text = "Delete", .Dock = DockStyle.Right, .Width = 80}
    Private _ManageTemplate As Boolean

    Public Property ConString As String
    Public Property StrUserID As String
    ''' <summary>The icon of the host's windows.</summary>
    Public Property AppIcon As Icon

    ''' <summary>True shows the Add, Edit and Delete buttons.</summary>
    Public Property ManageTemplate As Boolean
        Get
            Return _ManageTemplate
        End Get
        Set(ByVal value As Boolean)
            _ManageTemplate = value
            btnAdd.Visible = value
            btnEdit.Visible = value
            btnDelete.Visible = value
        End Set
    End Property

    Public Sub New()
        gdTemplates = New GridControl With {.Dock = DockStyle.Fill}
        gvTemplates = New GridView(gdTemplates)
        gdTemplates.MainView = gvTemplates
        gvTemplates.OptionsView.ShowGroupPanel = False
        gvTemplates.OptionsBehavior.Editable = False
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.AddRange(New Control() {btnOpen, btnAdd, btnEdit, btnDelete})
        Controls.Add(gdTemplates)
        Controls.Add(pnlButtons)
        Size = New Size(560, 400)
        ManageTemplate = False
    End Sub

    Private Sub FileTemplatesCtrl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then FillFileTemplate()
    End Sub

    ''' <summary>Reads the templates the user may use.</summary>
    Public Sub FillFileTemplate()
        Try
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConString), DVCommon.ModMain.connectionString, ConString))
                gdTemplates.DataSource = db.Table("SELECT M.TEMPLATEID, M.TEMPLATENAME, M.TEMPDESCRIPTION, " &
                    "(SELECT COUNT(*) FROM FILETEMPLATEDETAILS D WHERE D.TEMPLATEID = M.TEMPLATEID) AS FILES, " &
                    "U.FULLNAME AS OWNER, M.OWNERID, M.ALLOWEDIT, M.VISIBILITY FROM FILETEMPLATEMASTER M " &
                    "LEFT JOIN USERMASTER U ON U.USERID = M.OWNERID WHERE M.VISIBILITY = 1 OR M.OWNERID = @USERID ORDER BY M.TEMPLATENAME",
                    "@USERID", If(StrUserID, ""))
            End Using
            gvTemplates.PopulateColumns()
            For Each strCol As String In {"TEMPLATEID", "OWNERID", "ALLOWEDIT", "VISIBILITY"}
                gvTemplates.Columns(strCol).Visible = False
            Next
            ' The client's words (its Resources.resx: Cap_Name, Cap_Desc, Grid_Cap_Documents, clsGrid_Cap_Owner).
            gvTemplates.Columns("TEMPLATENAME").Caption = "Name"
            gvTemplates.Columns("TEMPDESCRIPTION").Caption = "Description"
            gvTemplates.Columns("FILES").Caption = "Documents"
            gvTemplates.Columns("OWNER").Caption = "Owner"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Function FocusedTemplate(ByRef dr As DataRow) As Boolean
        dr = gvTemplates.GetFocusedDataRow()
        Return dr IsNot Nothing
    End Function

    Private Shared Function IdArg(ByVal dr As DataRow) As TemplateIdArg
        Return New TemplateIdArg With {.TemplateId = dr("TEMPLATEID").ToString.Trim, .Visibility = Not IsDBNull(dr("VISIBILITY")) AndAlso CBool(dr("VISIBILITY"))}
    End Function

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Dim dr As DataRow = Nothing
        If FocusedTemplate(dr) Then RaiseEvent OpenDocumentClicked(IdArg(dr))
    End Sub

    Private Sub gvTemplates_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvTemplates.DoubleClick
        Dim dr As DataRow = Nothing
        If FocusedTemplate(dr) Then RaiseEvent OpenDocumentClicked(IdArg(dr))
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        RaiseEvent AddButtonClicked(Me, EventArgs.Empty)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        Dim dr As DataRow = Nothing
        If FocusedTemplate(dr) Then RaiseEvent EditButtonClicked(IdArg(dr))
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim dr As DataRow = Nothing
        If Not FocusedTemplate(dr) Then Exit Sub
        Dim arg As TemplateIdArg = IdArg(dr)
        RaiseEvent DeleteButtonClicked(New DeleteArg With {.TemplateId = arg.TemplateId, .Visibility = arg.Visibility,
                                                          .AllowedIt = dr("ALLOWEDIT").ToString, .OwnerId = dr("OWNERID").ToString.Trim})
    End Sub

End Class
