' Code-behind for a template properties form: the constructor stores the passed template, and Load
' titles the form, fills the template controls and hides feature-gated checkboxes. The two CanEdit
' overloads decide whether the current user may edit a template, warning with message A49 when
' refused.
Imports DevExpress.XtraEditors
Imports DVCommon
Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Dim dtFolder As DataTable = New DataTable
    Dim dsTemplate As DataSet = New DataSet
    Dim dtProfile As DataTable = New DataTable
    Dim dtRight As DataTable = New DataTable

    ''' <summary>
    ''' CurSelection is assigned here, before Load runs, so FillOtherTemplate can read it.
    ''' </summary>
    Public Sub New(ByVal template As OtherTemplate)
        InitializeComponent()
        CurSelection = template

    End Sub

    Private Sub frmFolderPropertyTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = strDVTitleClient & " - " & Me.Text
            MainModule.LoadApplicationIcon(Me)

            ' The e-mail template button is shown only in the enterprise edition.
            If blnEnterpriseEdition = False Then
                cmdEmailtemplate.Visible = False
            End If
            FillTemplate()
            FillOtherTemplate(CurSelection)

            Me.chkShare.Visible = ShowShareLink
            Me.chkWFInitiate.Visible = ShowWorkFlow
            Me.chkWFComplete.Visible = ShowWorkFlow
            Me.chkWFCancel.Visible = ShowWorkFlow
            Me.chkSharedSpace.Visible = ShowSharedSpace

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Maps True to "T" and False to "F" and defers to the string overload.
    ''' </summary>
    Private Function CanEdit(ByVal AllowEdit As Boolean, ByVal OWNERID As String) As Boolean
        Try
            If AllowEdit = True Then
                Return CanEdit("T", OWNERID)
            Else
                Return CanEdit("F", OWNERID)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' With "T", only an admin or the owner (OWNERID equal to strUserId) may edit. Any other value,
    ''' including "F", needs the SETTEMPLATE application right. An exception falls through the
    ''' Catch, so the result is the default False.
    ''' </summary>
    Private Function CanEdit(ByVal AllowEdit As String, ByVal OWNERID As String) As Boolean
        Try
            If AllowEdit = "T" Then
                If blnIsAdmin = False AndAlso OWNERID <> MainModule.strUserId Then
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Else
                If Applicationright(MainModule.APPRIGHT.SETTEMPLATE) = False Then
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
