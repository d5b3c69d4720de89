' Opens one of three template editors (profile, security or audit) on a single tabbed form, chosen
' by the type string given to the constructor. The constructor only stores its arguments, and the
' Load handler reads them to pick the tab page, cancel button, caption and the matching setup
' routine. FillLookup binds any lookup editor to the result of a query, taking its column layout
' from the query's own column order. Failures in both methods are written to the log and shown
' only when show_error is set.
Imports DVCommon.ModMain
Imports DVCommon
Imports DVUser, DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Private dtProfile As New DataTable
    Private blnRight As Boolean = False
    Private dtRight As New DataTable
    Private dsUser As New DataSet
    Private strtempuserid As String = ""


    Dim StrDelete As String = ""

    ''' <summary>
    ''' Stores the type, edit mode and ID before Load runs, so the Load handler can read them to
    ''' build the matching tab.
    ''' </summary>
    Public Sub New(ByVal TemplateType As String, Optional openEditMode As Boolean = False, Optional TemplateID As String = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        strTemplateType = TemplateType
        blnfrmEditMode = openEditMode
        strTemplateID = TemplateID

    End Sub
    Private Sub frmEditPropertyTemplate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A type string matching none of the three cases selects no tab and runs no setup, but
            ' the icon below still loads.
            Select Case strTemplateType

                Case "PROFILETEMPLATE"
                    Me.CancelButton = Me.SimpleButton2
                    Me.Text = strDVTitleClient & " - " & My.Resources.Profile_Template
                    tbTemplate.SelectedTabPage = tbpProfile
                    SetProfileTemplate()
                    txtProfTemp.Focus()
                Case "SECURITYTEMPLATE"
                    Me.CancelButton = Me.SimpleButton1
                    Me.Text = strDVTitleClient & " - " & My.Resources.Security_Template
                    tbTemplate.SelectedTabPage = tbpSecurity
                    SetSecurityTemplate()
                    txtSecurityTemplate.Focus()

                Case "AUDITTEMPLATE"
                    ' These audit options are shown only when the matching feature flags are on,
                    ' so their checkboxes stay hidden otherwise.
                    chkShare.Visible = ShowShareLink
                    chkWFCancel.Visible = ShowWorkFlow
                    chkWFComplete.Visible = ShowWorkFlow
                    chkWFInitiate.Visible = ShowWorkFlow
                    chkSharedSpace.Visible = ShowSharedSpace
                    Me.CancelButton = Me.SimpleButton3
                    Me.Text = strDVTitleClient & " - " & My.Resources.Audit_Template
                    tbTemplate.SelectedTabPage = tbpAudit
                    SetAuditTemplate()
                    txtAuditTemplate.Focus()
            End Select

            LoadApplicationIcon(Me)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The query must return at least two columns, or three when strFld is non-empty; fewer makes
    ''' the column lookups throw, which the Catch logs.
    ''' </summary>
    Public Sub FillLookup(ByVal Strquery As String, ByVal strtable As String, _
          ByVal strID As String, ByVal strName As String, _
           ByRef lkupObj As DevExpress.XtraEditors.LookUpEdit, Optional ByVal strFld As String = "", Optional ByVal strsql As String = "")
        Try
            Dim ds As New DataSet()
            ds = objDB.cmdDataset(Strquery)
            lkupObj.Properties.Columns.Clear()
            ' Column captions come from strID and strName, not from the query's column names.
            lkupObj.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkupObj.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
            If strFld <> "" Then
                lkupObj.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
            End If

            lkupObj.Properties.DataSource = ds.Tables(0)
            lkupObj.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
            ' For a query returning Name, ID, Code: with strFld empty the editor shows Name and
            ' stores ID; with strFld set it stores Code.
            If strFld = "" Then
                lkupObj.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
            Else
                lkupObj.Properties.ValueMember = ds.Tables(0).Columns(2).ToString
            End If
            lkupObj.Properties.Columns(0).Caption = strID
            lkupObj.Properties.Columns(1).Caption = strName
            ' Hides the query's second column by name, so the dropdown lists the display column
            ' and, when present, the third column.
            lkupObj.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
            lkupObj.Properties.GetDataSourceRowByDisplayValue(lkupObj.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
