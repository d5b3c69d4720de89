Imports DevExpress.XtraEditors

''' <summary>
''' The web addresses of the portal (SITEURL) and the default one the links and mails use
''' (SERVERSETTINGS WEBHOST). InitiateUserControl lists them; an address is typed and added, the
''' selected one removed or made the default. Without a ConnectionString the program's own
''' connection is used.
''' </summary>
Public Class dvSiteURL
    Inherits XtraUserControl

    ''' <summary>Where the addresses come from: the list of the portal's addresses.</summary>
    Public Enum UseAt
        FromSiteList = 0
    End Enum

    Private ReadOnly lstSites As New ListBoxControl With {.Dock = DockStyle.Fill}
    Private ReadOnly txtSite As New TextEdit With {.Dock = DockStyle.Top}
    Private ReadOnly lblDefault As New LabelControl With {.Dock = DockStyle.Top}
    Private WithEvents btnAdd As New SimpleButton With {.Text = "Add", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnRemove As New SimpleButton With {.Text = "Remove", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnDefault As New SimpleButton With {.Text = "Set Default", .Dock = DockStyle.Right, .Width = 90}

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt = UseAt.FromSiteList

    Public Sub New()
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.AddRange(New Control() {btnAdd, btnRemove, btnDefault})
        Controls.Add(lstSites)
        Controls.Add(txtSite)
        Controls.Add(lblDefault)
        Controls.Add(pnlButtons)
        Size = New Size(420, 300)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
    End Function

    ''' <summary>Lists the addresses and shows the default.</summary>
    Public Sub InitiateUserControl()
        Try
            lstSites.Items.Clear()
            Using db As ParamDatabase = OpenDB()
                For Each dr As DataRow In db.Table("SELECT SITEURL FROM SITEURL ORDER BY SITEURL").Rows
                    lstSites.Items.Add(dr("SITEURL").ToString)
                Next
                lblDefault.Text = "Default: " & Convert.ToString(db.Value("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = @TAG", "@TAG", "WEBHOST"))
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Inform(ByVal strText As String)
        XtraMessageBox.Show(FindForm, strText, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Adds the typed address when it is an http(s) address not listed yet.</summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try
            Dim strUrl As String = txtSite.Text.Trim.TrimEnd("/"c)
            Dim uri As Uri = Nothing
            If Not Uri.TryCreate(strUrl, UriKind.Absolute, uri) OrElse (uri.Scheme <> Uri.UriSchemeHttp AndAlso uri.Scheme <> Uri.UriSchemeHttps) Then
                Inform("Enter a web address beginning with http:// or https://.")
                Exit Sub
            End If
            If lstSites.Items.Cast(Of String).Any(Function(s) String.Equals(s, strUrl, StringComparison.OrdinalIgnoreCase)) Then
                Inform("This address is listed already.")
                Exit Sub
            End If
            Using db As ParamDatabase = OpenDB()
                db.Execute("INSERT INTO SITEURL (SITEURL) VALUES (@URL)", "@URL", strUrl)
            End Using
            txtSite.Text = ""
            InitiateUserControl()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Try
            If lstSites.SelectedItem Is Nothing Then Exit Sub
            Using db As ParamDatabase = OpenDB()
                db.Execute("DELETE FROM SITEURL WHERE SITEURL = @URL", "@URL", lstSites.SelectedItem.ToString)
            End Using
            InitiateUserControl()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Makes the selected address the one links and mails are built with.</summary>
    Private Sub btnDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDefault.Click
        Try
            If lstSites.SelectedItem Is Nothing Then Exit Sub
            Using db As ParamDatabase = OpenDB()
                If db.Execute("UPDATE SERVERSETTINGS SET TAGVAL = @URL WHERE TAGNAME = @TAG", "@URL", lstSites.SelectedItem.ToString, "@TAG", "WEBHOST") = 0 Then
                    db.Execute("INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES (@TAG, @URL)", "@TAG", "WEBHOST", "@URL", lstSites.SelectedItem.ToString)
                End If
            End Using
            InitiateUserControl()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
