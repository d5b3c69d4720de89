Imports Xunit

' frmFindDuplicates as the main window's Find Duplicates opens it: the place picked in the vault
' picker, Find lists the documents there that share a name (any case) with another one there, not
' those elsewhere; Delete on one of them puts it in the recycle bin and searches again.
Public Class FormsAMTests_A_FindDuplicates
    <Fact>
    Public Sub FindListsTheTwinsOfThePlaceAndDeleteRemovesOne()
        Start()
        MainWindow()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB").Dispose()
        Dim strCabName As String = Unique("Tenders")
        Dim strCab As String = NewCabinet(strCabName)
        Dim strOther As String = NewCabinet(Unique("Archive"))
        Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        For Each f In {"1|offer.pdf|" & strCab, "2|OFFER.PDF|" & strCab, "3|note.txt|" & strCab, "4|note.pdf|" & strOther, "5|note.txt|" & strOther}
            Dim p() As String = f.Split("|"c)
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, FILEDELETEFLAG, CHECKOUTFLG, DOCUMENTTYPE, SECURITYID) " &
                 "SELECT @I, @N, FOLDERID, 10, 'UR0001', 'N', 0, 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F", "I", "FL" & k & p(0), "N", p(1), "F", p(2))
        Next
        OnDialog("frmOpenvault") = Sub(f)
                                       Dim v As Object = f
                                       v.arrIDPath.Add("\" & strCab)
                                       v.arrNamePath.Add(strCabName)
                                       v.DialogResult = DialogResult.OK
                                   End Sub
        Using frm As New ZenriMex.frmFindDuplicates
            frm.Show()
            frm.txtDocsLocation.PerformClick(frm.txtDocsLocation.Properties.Buttons.Cast(Of DevExpress.XtraEditors.Controls.EditorButton).First(Function(b) b.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis))
            Assert.Equal(strCabName, frm.txtDocsLocation.Text)
            frm.rdDuplicateby.SelectedIndex = 0
            frm.btnFind.PerformClick()
            Dim found = Function() CType(frm.gdFiles.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("FID").ToString.Trim & "|" & r("LOCATION").ToString).OrderBy(Function(s) s)
            Assert.Equal({"FL" & k & "1|" & strCabName, "FL" & k & "2|" & strCabName}, found())

            frm.gvFiles.FocusedRowHandle = frm.gvFiles.LocateByValue("FID", "FL" & k & "2")
            frm.miDelete.PerformClick()
            Assert.Empty(found())
        End Using
        Assert.Equal("N|Y", Scalar("SELECT LIST(FILEDELETEFLAG, '|') FROM (SELECT FILEDELETEFLAG FROM CONTAINER WHERE FILEID IN (@A, @B) ORDER BY FILEID)", "A", "FL" & k & "1", "B", "FL" & k & "2"))
    End Sub
End Class
