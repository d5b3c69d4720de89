''' <summary>The address book of e-mail recipients (EMAILCOLLECTION). An entry with VISIBILITY
''' False (0) is shared with every user; True keeps it to the user who added it.</summary>
Public Class EMAILCOLLECTION
    Public Property ID As Integer
    Public Property USERID As String = ""
    Public Property EMAILID As String = ""
    Public Property ENAME As String = ""
    Public Property VISIBILITY As Boolean
    Public Property COMPNAME As String = ""

    ''' <summary>The entries <see cref="USERID"/> sees: their own and the shared ones (ID, USERID,
    ''' EMAILID, ENAME, VISIBILITY, COMPNAME, and USERNAME: the name of the user who added it).</summary>
    Public Function GETEMAILCOLLECTION() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add(BLData.Table("SELECT E.ID, E.USERID, E.EMAILID, E.ENAME, E.VISIBILITY, E.COMPNAME, U.USERNAME FROM EMAILCOLLECTION E LEFT JOIN USERMASTER U ON U.USERID=E.USERID WHERE E.USERID=@USERID OR E.VISIBILITY=@VISIBILITY ORDER BY E.ENAME",
                                   "@USERID", USERID, "@VISIBILITY", False))
        Return ds
    End Function

    ''' <summary>Removes the entry <see cref="ID"/>.</summary>
    Public Sub DELETEEMAILFROMCOLLECTION()
        BLData.Execute("DELETE FROM EMAILCOLLECTION WHERE ID=@ID", "@ID", ID)
    End Sub
End Class
