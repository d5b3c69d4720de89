Imports System.IO
Imports Xunit

' The main window's drop-zone panel: files dropped on it come up in the import dialog
' set to filing by the profile's location, which files each into the folder the profile's location
' mapping gives: its base location \ the folder its index value names (made when missing). A file dragged onto
' the grid of a folder that offers a profile is taken there and filed with that profile.
Public Class MainTests_F_DropZone

    ''' <summary>
    ''' A profile made in the profile dialog: one index (Supplier), and in its mapping window the
    ''' base location the cabinet strBase (picked in the vault picker) and the dynamic location the
    ''' Supplier value, so documents are filed under strBase in the folder their Supplier names.
    ''' </summary>
    Private Shared Function LocationProfile(ByVal strBase As String, ByVal strBaseName As String) As String
        Dim strName As String = Unique("Drop")
        ' the only profile filing by location (the import dialog offers each one that does)
        Exec("DELETE FROM PROFILEPROPMAPPING WHERE MAPPEDTO IN ('BASLOC', 'DYNLOC')")
        Dim strProp As String = ZenriMex.MainModule.objDB.storeProcedureScalar("SAVEPROPERTY", New ArrayList From {"PROPERTYID", "PROPERTYNAME", "PROPERTYDESC", "DATATYPE"},
                                                                               New ArrayList From {"", Unique("Supplier"), "", "Text"}, Nothing, Nothing, Nothing, Nothing).ToString
        Using dlg As New ZenriMex.frmAddProfile(CShort(0))
            dlg.Show()
            dlg.txtProfile.Text = strName
            dlg.gvAvailProp.FocusedRowHandle = dlg.gvAvailProp.LocateByValue("PROPERTYID", strProp)
            dlg.cmdAdd.PerformClick()
            OnDialog("frmPropFlnmMapping") = Later(Sub(f)
                                                       Dim m As ZenriMex.frmPropFlnmMapping = CType(f, ZenriMex.frmPropFlnmMapping)
                                                       Try
                                                           m.cmbMapTo.SelectedIndex = 3
                                                           OnDialog("frmOpenvault") = Sub(picker)
                                                                                          Dim v As Object = picker
                                                                                          v.arrIDPath.Add("\" & strBase & "\")
                                                                                          v.arrNamePath.Add(DVCommon.ModMain.openVaultMainNodeName & "\" & strBaseName)
                                                                                          v.DialogResult = DialogResult.OK
                                                                                      End Sub
                                                           m.btnLocation.PerformClick(m.btnLocation.Properties.Buttons(0))
                                                           m.cmdApply.PerformClick()
                                                           m.cmbMapTo.SelectedIndex = 4
                                                           m.txtFormat.Text = m.lstFields.Items(0).ToString
                                                           m.cmdApply.PerformClick()
                                                       Finally
                                                           m.cmdClose.PerformClick()
                                                       End Try
                                                   End Sub)
            dlg.btnprofmap.PerformClick()
            dlg.cmdSave.PerformClick()
        End Using
        Return CStr(Scalar("SELECT TRIM(PROFILEID) FROM PROFILE WHERE PROFILENAME = @N", "N", strName))
    End Function

    ''' <summary>
    ''' The files (made in a temporary folder) dropped on the panel as the system hands a drop to it
    ''' (its OnDragDrop); in the import dialog that opens all of them selected, its index (of the
    ''' profile the dialog offers) given strValue, Import. Returns the dialog's filing choice (1: by
    ''' location) and the profile it offered.
    ''' The profile remembered as the user's last one is put back, the profile's mapping removed.
    ''' </summary>
    Private Shared Function DropAndFile(ByVal frm As ZenriMex.frmMain, ByVal strProfile As String, ByVal strValue As String, ByVal ParamArray names() As String) As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim objLast As Object = ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, Nothing)
        Dim strOffered As String = "-1"
        Try
            Dim files As String() = names.Select(Function(n) Path.Combine(strDir, n)).ToArray
            For Each strFile As String In files
                File.WriteAllText(strFile, Path.GetFileName(strFile))
            Next
            OnDialog("frmAddFileFolder") = Later(Sub(f)
                                                     Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                     Try
                                                         strOffered = dlg.rdgFiling.SelectedIndex & " " & dlg.PropProf.ProfileId
                                                         For i As Integer = 0 To dlg.trvAdd.Nodes.Count - 1
                                                             If Not dlg.trvAdd.Selection.Contains(dlg.trvAdd.Nodes(i)) Then dlg.trvAdd.SelectNode(dlg.trvAdd.Nodes(i))
                                                         Next
                                                         dlg.PropProf.gvProfile.SetRowCellValue(0, "PROPERTYVALUE", strValue)
                                                         dlg.cmdImport.PerformClick()
                                                     Finally
                                                         If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.DialogResult = DialogResult.Cancel
                                                     End Try
                                                 End Sub)
            Dim onDrop As Reflection.MethodInfo = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onDrop.Invoke(frm.pnldropzone, {New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 10, 10, DragDropEffects.Copy, DragDropEffects.Copy)})
        Finally
            ZenriMex.MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, If(objLast, ""))
            Exec("DELETE FROM PROFILEPROPMAPPING WHERE PROFILEID = @P", "P", strProfile)
            Directory.Delete(strDir, True)
        End Try
        Return strOffered
    End Function

    ''' <summary>Where a document of this name was filed: its folder's id, parent id and name.</summary>
    Private Shared Function FiledIn(ByVal strName As String) As String
        Return CStr(Scalar("SELECT TRIM(F.FOLDERID) || '|' || TRIM(F.FOLDERHEADER) || '|' || F.FOLDERNAME FROM CONTAINER C JOIN FOLDERSTRUCTURE F ON F.FOLDERID = C.FOLDERID WHERE C.FILENAME = @N", "N", strName))
    End Function

    <Fact>
    Public Sub FilesDroppedOnTheDropZoneAreFiledWhereTheProfilesLocationMappingSays()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strBaseName As String = Unique("Suppliers")
            Dim strBase As String = NewCabinet(strBaseName)
            Dim strOne As String = Unique("offer") & ".txt", strTwo As String = Unique("offer") & ".txt"
            Dim strProfile As String = LocationProfile(strBase, strBaseName)
            ' saving a profile with a location mapping shows the drop zone, and so does the next start
            Assert.True(frm.pnldropzone.Visible)
            CloseMain(frm)
            frm = OpenMain()
            Assert.True(frm.pnldropzone.Visible)
            Assert.Equal("1 " & strProfile, DropAndFile(frm, strProfile, "Acme", strOne, strTwo))
            ' the folder "Acme" did not exist under the base location: it is made there, both filed in it
            Dim strFolder As String = CStr(Scalar("SELECT TRIM(FOLDERID) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @B AND FOLDERNAME = 'Acme'", "B", strBase))
            Assert.Equal(strFolder & "|" & strBase & "|Acme", FiledIn(strOne))
            Assert.Equal(strFolder & "|" & strBase & "|Acme", FiledIn(strTwo))
            Assert.Equal(strOne, Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILENAME = @N", "N", strOne))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AFileDraggedOntoTheGridOfAFolderWithAProfileIsTakenAndFiledWithTheFoldersProfile()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES (@F, @N)", "F", "PFZ" & k, "N", Unique("Lease"))
            Dim strCab As String = NewCabinet(Unique("Leases"))
            Exec("INSERT INTO FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) VALUES (@D, @F, 1)", "D", strCab, "F", "PFZ" & k)
            ShowFolder(frm, strCab)
            Dim strFile As String = Path.Combine(strDir, Unique("lease") & ".txt")
            File.WriteAllText(strFile, "lease")
            Dim strOffered As String = Nothing
            OnDialog("frmAddFileFolder") = Later(Sub(f)
                                                     Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                     Try
                                                         strOffered = dlg.PropProf.ProfileId
                                                         dlg.cmdImport.PerformClick()
                                                     Finally
                                                         If Not dlg.IsDisposed AndAlso dlg.Visible Then dlg.DialogResult = DialogResult.Cancel
                                                     End Try
                                                 End Sub)
            ' the file dragged over the grid's empty part (as the system tells it), then dropped there
            Dim grid As DataGridView = frm.gvActiveView.GridControl
            Dim pt As Drawing.Point = grid.PointToScreen(New Drawing.Point(grid.Width \ 2, grid.Height - 20))
            Dim data As New DataObject(DataFormats.FileDrop, New String() {strFile})
            Dim enter As New DragEventArgs(data, 0, pt.X, pt.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
            GetType(Control).GetMethod("OnDragEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {enter})
            Assert.Equal(DragDropEffects.Copy, enter.Effect)
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DragEventArgs(data, 0, pt.X, pt.Y, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.Copy)})
            Assert.Equal("PFZ" & k, strOffered)
            Assert.Equal("PFZ" & k, Scalar("SELECT TRIM(PROFID) FROM CONTAINER WHERE FOLDERID = @D AND FILENAME = @N", "D", strCab, "N", Path.GetFileName(strFile)))
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub FilesDroppedWithTheIndexValueLeftEmptyAreFiledInTheBaseLocation()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strBaseName As String = Unique("Suppliers")
            Dim strBase As String = NewCabinet(strBaseName)
            Dim strOne As String = Unique("offer") & ".txt", strTwo As String = Unique("offer") & ".txt"
            DropAndFile(frm, LocationProfile(strBase, strBaseName), "", strOne, strTwo)
            ' no folder made for the empty value: both filed in the base location itself
            For Each strName As String In {strOne, strTwo}
                Assert.Equal(strBase, Scalar("SELECT TRIM(FOLDERID) FROM CONTAINER WHERE FILENAME = @N", "N", strName))
            Next
            Assert.Equal(0, Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @B", "B", strBase))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AFolderTheIndexValueNamesThatExistsAlreadyTakesTheDroppedFiles()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strBaseName As String = Unique("Suppliers")
            Dim strBase As String = NewCabinet(strBaseName)
            Dim strBolt As String = NewSubfolder(strBase, "Bolt Ltd")
            Dim strOne As String = Unique("invoice") & ".txt"
            DropAndFile(frm, LocationProfile(strBase, strBaseName), "Bolt Ltd", strOne)
            Assert.Equal(strBolt & "|" & strBase & "|Bolt Ltd", FiledIn(strOne))
            Assert.Equal(1, Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @B", "B", strBase))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
