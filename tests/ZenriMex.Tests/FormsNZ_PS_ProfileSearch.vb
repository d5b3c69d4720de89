Imports System.Windows.Forms
Imports Xunit

' frmProfileSearch from the main window's Profile Search: for a user with no
' last profile kept it opens on "any profile"; a profile chosen, a value given to one of its
' indexes, Search lists in the main window's search tab the documents with that value and not the
' others; a second value of an index joined by OR lists the documents with either.
Public Class FormsNZ_PS_ProfileSearch
    Private Shared Function GridIds(ByVal frm As ZenriMex.frmMain) As List(Of String)
        Dim ids As New List(Of String)
        For i As Integer = 0 To frm.gvActiveView.RowCount - 1
            ids.Add(CStr(frm.gvActiveView.GetRowCellValue(i, "ID") & "").Trim)
        Next
        Return ids
    End Function

    ''' <summary>The administrator's settings without a last profile (LastProperty, tag 233).</summary>
    Private Shared Sub ForgetLastProfile()
        Start()
        Dim strXml As String = Scalar("SELECT USERSETTING_XML FROM USERMASTER WHERE USERID = 'UR0001'")
        If strXml = "" Then Exit Sub
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(strXml)
        Dim tag As Xml.XmlNode = doc.DocumentElement.SelectSingleNode("TAG[@CODE='233']")
        If tag Is Nothing Then Exit Sub
        tag.ParentNode.RemoveChild(tag)
        Exec("UPDATE USERMASTER SET USERSETTING_XML = @X WHERE USERID = 'UR0001'", "X", doc.OuterXml)
    End Sub

    ''' <summary>A profile (PFS + k) with one text index, Customer (PRS + k), and a document of the window's cabinet per value given.</summary>
    Private Shared Function ProfiledDocuments(ByVal w As MainBWindow, ByVal k As String, ByVal ParamArray values() As String) As List(Of String)
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES (@P, 'Customer', 'Text')", "P", "PRS" & k)
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@F, @N)", "F", "PFS" & k, "N", Unique("Invoice"))
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES (@F, @P, 1)", "F", "PFS" & k, "P", "PRS" & k)
        Dim ids As New List(Of String)
        For Each strValue As String In values
            Dim strId As String = w.AddDocument(Unique("invoice") & ".txt", Text.Encoding.ASCII.GetBytes("invoice"))
            Exec("UPDATE CONTAINER SET PROFID = @F WHERE FILEID = @I", "F", "PFS" & k, "I", strId)
            Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@I, @P, @V)", "I", strId, "P", "PRS" & k, "V", strValue)
            ids.Add(strId)
        Next
        Return ids
    End Function

    ''' <summary>Profile Search of the main window with the dialog's part done by fill (errors kept in strError).</summary>
    Private Shared Function RunProfileSearch(ByVal w As MainBWindow, ByVal fill As Action(Of ZenriMex.frmProfileSearch), ByVal strExpected As String) As String
        Dim strError As String = Nothing
        OnDialog("frmProfileSearch") = Sub(f)
                                           Try
                                               fill(CType(f, ZenriMex.frmProfileSearch))
                                               CType(f, ZenriMex.frmProfileSearch).btnSearch.PerformClick()
                                           Catch ex As Exception
                                               strError = ex.ToString
                                           End Try
                                           If f.Visible Then f.Close()
                                       End Sub
        w.Frm.tbtnProfileSearchs.PerformClick()
        MainBWindow.WaitFor(Function() CStr(w.Frm.tcmain.SelectedTabPage.Tag & "") = "<Search>" AndAlso w.Frm.gvActiveView IsNot Nothing AndAlso GridIds(w.Frm).Contains(strExpected), 20)
        Return strError
    End Function

    <Fact>
    Public Sub IndexValueSearchListsTheMatchingDocumentOnly()
        ForgetLastProfile()
        Using w As New MainBWindow("Profile search")
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strCustomer As String = Unique("Acme")
            Dim ids As List(Of String) = ProfiledDocuments(w, k, strCustomer, Unique("Bolt"))
            Dim strOpenedOn As String = Nothing
            Dim strError As String = RunProfileSearch(w, Sub(frm)
                                                             strOpenedOn = CStr(frm.lkpProfile.EditValue)
                                                             frm.lkpProfile.EditValue = "PFS" & k
                                                             frm.gvProfile.SetRowCellValue(0, "PROPERTYVALUE", strCustomer)
                                                         End Sub, ids(0))
            Assert.Null(strError)
            Assert.Equal("PF-999", strOpenedOn)
            Assert.Equal("<Search>", CStr(w.Frm.tcmain.SelectedTabPage.Tag))
            Dim found As List(Of String) = GridIds(w.Frm)
            Assert.Contains(ids(0), found)
            Assert.DoesNotContain(ids(1), found)
            ' the search tab set up with its search icon; the explorer's button on again once the dialog closed
            Assert.NotNull(w.Frm.tcmain.SelectedTabPage.Image)
            Assert.True(w.Frm.tbtnExplorer.Enabled)
        End Using
    End Sub

    ''' <summary>The plus of an index adds a second value below it; OR picked for it, Search lists the documents with either value.</summary>
    <Fact>
    Public Sub SecondValueJoinedByOrListsTheDocumentsWithEither()
        Using w As New MainBWindow("Profile search or")
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strFirst As String = Unique("Acme"), strSecond As String = Unique("Bolt")
            Dim ids As List(Of String) = ProfiledDocuments(w, k, strFirst, strSecond, Unique("Cord"))
            Dim intRows As Integer = -1
            Dim strError As String = RunProfileSearch(w, Sub(frm)
                                                             frm.lkpProfile.EditValue = "PFS" & k
                                                             frm.gvProfile.FocusedRowHandle = 0
                                                             frm.gvProfile.FocusedColumn = frm.gvProfile.Columns("ADD")
                                                             GetType(ZenriMex.frmProfileSearch).GetMethod("repbtn_Add_minus_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                                                 Invoke(frm, New Object() {frm.gvProfile, EventArgs.Empty})
                                                             intRows = frm.gvProfile.RowCount
                                                             frm.gvProfile.FocusedRowHandle = 1
                                                             frm.popbtnOr.PerformClick()
                                                             frm.gvProfile.SetRowCellValue(0, "PROPERTYVALUE", strFirst)
                                                             frm.gvProfile.SetRowCellValue(1, "PROPERTYVALUE", strSecond)
                                                         End Sub, ids(1))
            Assert.Null(strError)
            Assert.Equal(2, intRows)
            Dim found As List(Of String) = GridIds(w.Frm)
            Assert.Contains(ids(0), found)
            Assert.Contains(ids(1), found)
            Assert.DoesNotContain(ids(2), found)
        End Using
    End Sub
End Class
