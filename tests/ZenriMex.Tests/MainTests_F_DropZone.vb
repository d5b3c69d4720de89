Imports System.IO
Imports Xunit

' The main window's drop-zone panel (J-018m-15): files dropped on it come up in the import dialog
' set to filing by the profile's location, which files each into the folder the profile's location
' mapping gives: its base location \ the folder its index value names (made when missing).
Public Class MainTests_F_DropZone

    ''' <summary>
    ''' A profile with one required index (Supplier) that files documents under the cabinet strBase
    ''' in the folder the Supplier value names: the rows the profile dialog's mapping window writes
    ''' (base location: the picked folder's id path and name path; dynamic location: the property id,
    ''' shown as [Supplier]).
    ''' </summary>
    Private Shared Function LocationProfile(ByVal k As String, ByVal strBase As String, ByVal strBaseName As String) As String
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRZ" & k & "', 'Supplier', 'Text')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFZ" & k & "', @N)", "N", "Drop " & k)
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFZ" & k & "', 'PRZ" & k & "', 1, 1)")
        Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME, LOCKED) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PFZ" & k & "', 'BASLOC', @F, @N, 0 FROM PROFILEPROPMAPPING",
             "F", "\" & strBase, "N", DVCommon.ModMain.openVaultMainNodeName & "\" & strBaseName)
        Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME, LOCKED) SELECT MAX(MAPID) + 1, 'PFZ" & k & "', 'DYNLOC', 'PRZ" & k & "', '[Supplier]', 0 FROM PROFILEPROPMAPPING")
        Return "PFZ" & k
    End Function

    ''' <summary>
    ''' The files (made in a temporary folder) dropped on the panel as the system hands a drop to it
    ''' (its OnDragDrop); in the import dialog that opens all of them selected, the profile chosen,
    ''' its index given strValue, Import. Returns the dialog's filing choice (1: by location).
    ''' The profile remembered as the user's last one is put back, the profile's mapping removed.
    ''' </summary>
    Private Shared Function DropAndFile(ByVal frm As ZenriMex.frmMain, ByVal strProfile As String, ByVal strValue As String, ByVal ParamArray names() As String) As Integer
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim objLast As Object = ZenriMex.MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, Nothing)
        Dim intFiling As Integer = -1
        Try
            Dim files As String() = names.Select(Function(n) Path.Combine(strDir, n)).ToArray
            For Each strFile As String In files
                File.WriteAllText(strFile, Path.GetFileName(strFile))
            Next
            OnDialog("frmAddFileFolder") = Later(Sub(f)
                                                     Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                     Try
                                                         intFiling = dlg.rdgFiling.SelectedIndex
                                                         dlg.PropProf.lkpProfile.EditValue = strProfile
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
        Return intFiling
    End Function

    ''' <summary>Where a document of this name was filed: its folder's id, parent id and name.</summary>
    Private Shared Function FiledIn(ByVal strName As String) As String
        Return CStr(Scalar("SELECT TRIM(F.FOLDERID) || '|' || TRIM(F.FOLDERHEADER) || '|' || F.FOLDERNAME FROM CONTAINER C JOIN FOLDERSTRUCTURE F ON F.FOLDERID = C.FOLDERID WHERE C.FILENAME = @N", "N", strName))
    End Function

    <Fact>
    Public Sub FilesDroppedOnTheDropZoneAreFiledWhereTheProfilesLocationMappingSays()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strBaseName As String = Unique("Suppliers")
            Dim strBase As String = NewCabinet(strBaseName)
            Dim strOne As String = Unique("offer") & ".txt", strTwo As String = Unique("offer") & ".txt"
            Assert.Equal(1, DropAndFile(frm, LocationProfile(k, strBase, strBaseName), "Acme", strOne, strTwo))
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
    Public Sub AFolderTheIndexValueNamesThatExistsAlreadyTakesTheDroppedFiles()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Dim strBaseName As String = Unique("Suppliers")
            Dim strBase As String = NewCabinet(strBaseName)
            Dim strBolt As String = NewSubfolder(strBase, "Bolt Ltd")
            Dim strOne As String = Unique("invoice") & ".txt"
            DropAndFile(frm, LocationProfile(k, strBase, strBaseName), "Bolt Ltd", strOne)
            Assert.Equal(strBolt & "|" & strBase & "|Bolt Ltd", FiledIn(strOne))
            Assert.Equal(1, Scalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @B", "B", strBase))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
