''' <summary>Shared pieces of the public share and file request links.</summary>
Friend Module PublicLinks
    ''' <summary>The web portal's address (server setting WEBHOST) followed by page and token, e.g.
    ''' "https://host/sharedlink.aspx?tokenid=AB12".</summary>
    Friend Function LinkOf(ByVal Page As String, ByVal TokenID As String) As String
        Dim host As String = Convert.ToString(BLData.Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@TAGNAME", "@TAGNAME", "WEBHOST"))
        If host = "-1" Then host = ""
        Return host & "/" & Page & "?tokenid=" & TokenID
    End Function

    ''' <summary>One row per e-mail address of a semicolon- or comma-separated list, with the name
    ''' and company the e-mail collection holds for it.</summary>
    Friend Function RecipientsOf(ByVal Emails As String, ByVal Sent As Boolean) As DataTable
        Dim dt As New DataTable("RECIPIENTS")
        For Each c As String In {"ENAME", "EMAIL", "COMPANY", "SENT"}
            dt.Columns.Add(c, GetType(String))
        Next
        For Each email As String In If(Emails, "").Split(";"c, ","c)
            If email.Trim() = "" Then Continue For
            Dim known As DataTable = BLData.Table("SELECT ENAME, COMPNAME FROM EMAILCOLLECTION WHERE EMAILID=@EMAILID", "@EMAILID", email.Trim())
            dt.Rows.Add(If(known.Rows.Count > 0, Str(known.Rows(0), "ENAME"), ""), email.Trim(), If(known.Rows.Count > 0, Str(known.Rows(0), "COMPNAME"), ""), If(Sent, "Yes", "No"))
        Next
        Return dt
    End Function

    ''' <summary>NAME, SIZE and PATH (the containing folder) of comma-separated file IDs.</summary>
    Friend Function DocumentsOf(ByVal FileIDs As String) As DataTable
        Dim dt As New DataTable("DOCUMENTS")
        For Each c As String In {"NAME", "SIZE", "PATH"}
            dt.Columns.Add(c, GetType(String))
        Next
        For Each id As String In If(FileIDs, "").Split(","c)
            If id.Trim() = "" Then Continue For
            Dim f As DataTable = BLData.Table("SELECT C.FILENAME, C.FILESIZE, F.FOLDERNAME FROM CONTAINER C LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID=C.FOLDERID WHERE C.FILEID=@FILEID", "@FILEID", id.Trim())
            If f.Rows.Count > 0 Then dt.Rows.Add(Str(f.Rows(0), "FILENAME"), Str(f.Rows(0), "FILESIZE"), Str(f.Rows(0), "FOLDERNAME"))
        Next
        Return dt
    End Function
End Module
