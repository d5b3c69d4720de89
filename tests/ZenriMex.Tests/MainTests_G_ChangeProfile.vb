Imports Xunit

' Change Profile as a new administrator meets it on a fresh database: a folder whose
' profile files by location holds a document filed without a profile (as the import files it when
' no profile is chosen); the window lists the document's one row and gives it the new profile.
Public Class MainTests_G_ChangeProfile

    <Fact>
    Public Sub ChangeProfileGivesTheFoldersDocumentWithoutAProfileTheNewOne()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strCab As String = NewCabinet(Unique("Unprofiled"))
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRG" & k & "', 'Vendor', 'Text')")
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFG" & k & "', 'Invoices')")
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PFG" & k & "', 'PRG" & k & "', 1)")
            Exec("DELETE FROM PROFILEPROPMAPPING WHERE MAPPEDTO IN ('BASLOC', 'DYNLOC')")
            Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PFG" & k & "', 'BASLOC', '" & strCab & "', 'Filed' FROM PROFILEPROPMAPPING")
            Dim strFolder As String = NewSubfolder(strCab, "Bills")
            Exec("UPDATE FOLDERSTRUCTURE SET PROFID = 'PFG" & k & "' WHERE FOLDERID = @F", "F", strFolder)
            ' filed as the import files it when no profile is chosen (PROFID NULL)
            Dim strId As String = NewDocument(strFolder, Unique("bill") & ".txt", "bill")
            ShowFolder(frm, strCab & "\" & strFolder)
            Assert.True(frm.mnuChangeProfile.Enabled)
            Dim intRows As Integer = -1
            OnDialog("frmChangeProfile") = Sub(f)
                                               Dim dlg As ZenriMex.frmChangeProfile = CType(f, ZenriMex.frmChangeProfile)
                                               intRows = dlg.gvMappingProfile.DataRowCount
                                               dlg.gvMappingProfile.SetRowCellValue(0, "DestinationPropertyName", "PRG" & k)
                                               dlg.btnOK.PerformClick()
                                               If dlg.Visible Then dlg.Close()
                                           End Sub
            frm.mnuChangeProfile.PerformClick()
            Assert.Equal(1, intRows)
            Assert.Equal("PFG" & k, Scalar("SELECT TRIM(PROFID) FROM CONTAINER WHERE FILEID = @I", "I", strId))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
