' Lets the user pick either a group template or a folder template from a grid. The constructor
' flag chooses the mode. Load fills the grid from one query per mode and hides the ID columns. OK
' looks up the focused row's key in the same DataSet and stores the matching rows in myRow before
' closing with DialogResult.OK, which callers check before reading myRow.
Imports DVCommon.ModMain
Imports MelranexBL
Imports System.Data.SqlClient

Public Class frmTemplateSelect
    Dim ds As New DataSet
    ''' <summary>
    ''' Set only when OK succeeds. It holds every row matching the focused key, so two groups with
    ''' the same name give more than one row.
    ''' </summary>
    Public myRow() As DataRow
    ''' <summary>
    ''' Fixed by the constructor before Load runs, so the query in Load and the key used on OK
    ''' always agree.
    ''' </summary>
    Dim blnFolTemplate As Boolean

    Private Sub frmTemplateSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            If blnFolTemplate = False Then
                ds = objDB.cmdDataset("SELECT GROUPNAME AS [Group Name],GROUPDESC AS [Group Description], CREATED AS [Created Date],SETEMPID,PFTEMPID,ATTEMPID,USERID,TEMPGROUPID FROM GROUPTEMPLATE")
                grdGroupTemplate.DataSource = ds.Tables(0)
                gvGroupTemplate.Columns("SETEMPID").Visible = False
                gvGroupTemplate.Columns("PFTEMPID").Visible = False
                gvGroupTemplate.Columns("ATTEMPID").Visible = False
                gvGroupTemplate.Columns("USERID").Visible = False
            Else
                lblInfo.Text = My.Resources.Resources.Select_Template
                ds = objDB.cmdDataset("SELECT TEMPLATEID,TEMPLATENAME AS [Template Name],TEMPDESCRIPTION [Description] FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME")
                grdGroupTemplate.DataSource = ds.Tables(0)
                gvGroupTemplate.Columns("TEMPLATEID").Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If blnFolTemplate = False Then
                ' Quotes are doubled so the filter stays valid; a name a'b becomes 'a''b'.
                myRow = ds.Tables(0).Select("[Group Name] = '" & gvGroupTemplate.GetRowCellValue(gvGroupTemplate.FocusedRowHandle, "Group Name").ToString().Replace("'", "''") & "'")
            Else
                myRow = ds.Tables(0).Select("TEMPLATEID = '" & gvGroupTemplate.GetRowCellValue(gvGroupTemplate.FocusedRowHandle, "TEMPLATEID").ToString().Replace("'", "''") & "'")
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On error, Close is never reached, so the dialog stays open and myRow keeps its
            ' earlier value.
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Public Sub New(Optional ByVal blnFolderTemplate As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Load fires only when the form is shown, so this runs first.
        blnFolTemplate = blnFolderTemplate
        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
