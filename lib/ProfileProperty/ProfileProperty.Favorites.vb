Partial Public Class ProfileProperty

    ''' <summary>
    ''' The user's favorite profiles (PROFILEID, PROFILENAME): the host's Favorites when it sets
    ''' them, else those kept in PROFILEFAVORITES.
    ''' </summary>
    Private Function FavoriteProfiles() As DataTable
        If Favorites IsNot Nothing Then Return Favorites
        Return DB.Table("SELECT P.PROFILEID, P.PROFILENAME FROM PROFILEFAVORITES F INNER JOIN PROFILE P ON P.PROFILEID=F.PROFILEID " &
                        "WHERE F.USERID=@UID ORDER BY P.PROFILENAME", "@UID", CurrentUser())
    End Function

    ''' <summary>The link adds the chosen profile to the user's favorites.</summary>
    Private Sub lnkFavorite_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkFavorite.OpenLink
        Try
            e.Handled = True
            Dim strProfile As String = ProfileId
            If strProfile = "" Then Exit Sub
            If Favorites IsNot Nothing Then
                If Favorites.Select("PROFILEID='" & strProfile.Replace("'", "''") & "'").Length = 0 Then Favorites.Rows.Add(strProfile, lkpProfile.Text)
            ElseIf DB.Value("SELECT PROFILEID FROM PROFILEFAVORITES WHERE USERID=@UID AND PROFILEID=@PID", "@UID", CurrentUser(), "@PID", strProfile) Is Nothing Then
                DB.Execute("INSERT INTO PROFILEFAVORITES (USERID, PROFILEID) VALUES (@UID, @PID)", "@UID", CurrentUser(), "@PID", strProfile)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The button lists the favorite profiles the lookup offers; picking one chooses it.</summary>
    Private Sub btnFavProfiles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFavProfiles.Click
        Try
            mnuFavorites.Items.Clear()
            Dim offered As DataTable = TryCast(lkpProfile.Properties.DataSource, DataTable)
            For Each dr As DataRow In FavoriteProfiles().Rows
                Dim strProfile As String = dr("PROFILEID").ToString
                If offered IsNot Nothing AndAlso offered.Select("PROFILEID='" & strProfile.Replace("'", "''") & "'").Length = 0 Then Continue For
                Dim item As ToolStripItem = mnuFavorites.Items.Add(dr("PROFILENAME").ToString)
                item.Tag = strProfile
                AddHandler item.Click, Sub(s, a) ProfileId = CStr(DirectCast(s, ToolStripItem).Tag)
            Next
            If mnuFavorites.Items.Count > 0 Then mnuFavorites.Show(btnFavProfiles, New Point(0, btnFavProfiles.Height))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
