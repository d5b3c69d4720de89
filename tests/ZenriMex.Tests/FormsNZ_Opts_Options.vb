Imports System.Windows.Forms
Imports Xunit

' frmOptions' Profiles page (the main window's Tools > Options, the Profiles node clicked in its
' tree): one click on the node shows the page with its profiles; a profile edited in its dialog is
' stored; a profile in use is not deleted when the user declines the warning. OK after the Workflow
' page (its times empty on a new database) closes and stores, a time typed into an empty box among
' them; the Alerts page's Add New makes an alert; the Import page's list of the user's watch folders
' shows only captioned columns.
Public Class FormsNZ_Opts_Options
    ''' <summary>A profile with one text index (a profile without one shows no name in its dialog).</summary>
    Private Function NewProfile(ByVal k As String) As String
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRX" & k & "', @N, 'Text')", "N", Unique("Ref"))
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME, PROFILEDESC) VALUES ('PFX" & k & "', @N, 'old')", "N", Unique("Contract"))
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFX" & k & "', 'PRX" & k & "', 1, 0)")
        Return "PFX" & k
    End Function

    ''' <summary>Opens Options from the main window, clicks the node of that tag and runs the test's part; then Cancel, unless the window was closed.</summary>
    Private Sub OnPage(ByVal strTag As String, ByVal act As Action(Of ZenriMex.frmOptions))
        Dim err As Exception = Nothing
        OnDialog("frmOptions") = Sub(f) f.BeginInvoke(Sub()
                                                          Dim frm As ZenriMex.frmOptions = CType(f, ZenriMex.frmOptions)
                                                          Try
                                                              frm.trvOptions.FocusedNode = frm.trvOptions.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) CStr(n.Tag) = strTag)
                                                              GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.trvOptions, {EventArgs.Empty})
                                                              act(frm)
                                                          Catch ex As Exception
                                                              err = ex
                                                          Finally
                                                              If frm.DialogResult = DialogResult.None Then frm.cmdCancel.PerformClick()
                                                          End Try
                                                      End Sub)
        ZenriMex.MainModule.objMain.mnuOptions.PerformClick()
        If err IsNot Nothing Then Throw err
    End Sub

    ''' <summary>Options' Profiles page with the profile focused, and the test's part.</summary>
    Private Sub OnProfile(ByVal strProfID As String, ByVal act As Action(Of ZenriMex.frmOptions))
        OnPage("PROFILES", Sub(frm)
                               Assert.Equal(frm.tpProfileProp.Text, frm.lblSelectedBar.Text)
                               frm.gvProfile.FocusedRowHandle = frm.gvProfile.LocateByValue("PROFILEID", strProfID)
                               act(frm)
                           End Sub)
    End Sub

    <Fact>
    Public Sub OneClickOnTheProfilesNodeShowsItsPageWithTheProfiles()
        StartClient()
        Dim strPage As String = Nothing, strBar As String = Nothing, strTitle As String = Nothing
        Dim names As New List(Of String)
        OnDialog("frmOptions") = Sub(f) f.BeginInvoke(Sub()
                                                          Dim frm As ZenriMex.frmOptions = CType(f, ZenriMex.frmOptions)
                                                          Try
                                                              Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvOptions.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) CStr(n(0)) = ZenriMex.My.Resources.OptionNode3)
                                                              ' the window focused (a window manager's part of a click on it), the node clicked once
                                                              Xdo("windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(frm.trvOptions, node.Bounds) & " click 1")
                                                              strPage = frm.tcOptions.SelectedTabPage.Name
                                                              strBar = frm.lblSelectedBar.Text
                                                              strTitle = frm.tpProfileProp.Text
                                                              For i As Integer = 0 To frm.gvProfile.RowCount - 1
                                                                  names.Add(CStr(frm.gvProfile.GetRowCellValue(i, "PROFILENAME")))
                                                              Next
                                                          Finally
                                                              frm.cmdCancel.PerformClick()
                                                          End Try
                                                      End Sub)
        ZenriMex.MainModule.objMain.mnuOptions.PerformClick()
        Assert.Equal("tpProfileProp", strPage)
        Assert.Equal(strTitle, strBar)
        Assert.Contains("General", names)
    End Sub

    <Fact>
    Public Sub EditProfileStoresTheDescription()
        StartClient()
        Dim strProfID As String = NewProfile(Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant)
        OnDialog("frmAddProfile") = Sub(f) f.BeginInvoke(Sub()
                                                             Dim frm As ZenriMex.frmAddProfile = CType(f, ZenriMex.frmAddProfile)
                                                             frm.txtDescr.Text = "renewed yearly"
                                                             frm.cmdSave.PerformClick()
                                                         End Sub)
        OnProfile(strProfID, Sub(frm) frm.cmdEditProf.PerformClick())
        Assert.Equal("renewed yearly", Scalar("SELECT PROFILEDESC FROM PROFILE WHERE PROFILEID = @P", "P", strProfID))
    End Sub

    <Fact>
    Public Sub DeleteOfAProfileInUseWarnsAndKeepsItWhenDeclined()
        StartClient()
        Dim strProfID As String = NewProfile(Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant)
        Dim strCab As String = NewCabinet(Unique("Contracts"))
        Exec("UPDATE FOLDERSTRUCTURE SET PROFID = @P WHERE FOLDERID = @F", "P", strProfID, "F", strCab)
        Answers.Enqueue(DialogResult.Cancel)
        OnProfile(strProfID, Sub(frm) frm.cmdDeleteProf.PerformClick())
        Assert.Equal({DVCommon.ModMain.Message("W11")}, Messages.ToArray)
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM PROFILE WHERE PROFILEID = @P", "P", strProfID))
        Assert.Equal(strProfID, Scalar("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID = @F", "F", strCab).Trim)
    End Sub

    ''' <summary>Options on that page, the test's part, OK, then the test's checks of what was stored; the user's settings and
    ''' workflow options are put back afterwards (OK stores every page's; the other tests' session reads them).</summary>
    Private Sub OkOnPage(ByVal strTag As String, ByVal act As Action(Of ZenriMex.frmOptions), ByVal check As Action)
        Dim result As DialogResult
        Dim oldXml As Object = ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT USERSETTING_XML FROM USERMASTER WHERE USERID = 'UR0001'", Nothing, Nothing, True)
        Try
            OnPage(strTag, Sub(frm)
                               act(frm)
                               frm.cmdOk.PerformClick()
                               result = frm.DialogResult
                           End Sub)
            Assert.Equal(DialogResult.OK, result)
            check()
        Finally
            Exec("UPDATE USERMASTER SET USERSETTING_XML = @X WHERE USERID = 'UR0001'", "X", oldXml)
            Exec("DELETE FROM WFUSEROPTIONS WHERE USERID = 'UR0001'")
            ZenriMex.MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings("UR0001", MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
        End Try
    End Sub

    <Fact>
    Public Sub OkAfterTheWorkflowPageClosesTheWindowAndStoresItsSettingsAndATimeTypedIntoAnEmptyBox()
        StartClient()
        ' the user's workflow options as on a new database (none stored, so no alert or reminder time)
        Exec("DELETE FROM WFUSEROPTIONS WHERE USERID = 'UR0001'")
        Dim blnChecked As Boolean
        OkOnPage("WORKFLOW", Sub(frm)
                                 frm.chkNewTaskToMe.Checked = Not frm.chkNewTaskToMe.Checked
                                 blnChecked = frm.chkNewTaskToMe.Checked
                                 ' a daily summary; its empty time box clicked and a time typed into it
                                 frm.chkAlert.Checked = True
                                 frm.cmbNotifyType.SelectedIndex = 0
                                 Xdo("windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(frm.cmbAlertTime, New Drawing.Rectangle(0, 0, 16, frm.cmbAlertTime.Height)) & " click 1")
                                 Xdo("key 1 4 Right 3 0")
                             End Sub,
                 Sub()
                     Assert.Equal(CStr(blnChecked), Scalar("SELECT NEWTASKTOME FROM WFUSEROPTIONS WHERE USERID = 'UR0001'"))
                     Assert.Equal("14:30", Scalar("SELECT FREQUENCYTIME FROM WFUSEROPTIONS WHERE USERID = 'UR0001'"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddNewOnTheAlertsPageMakesAnAlertShownUnderCaptions()
        StartClient()
        Dim strName As String = Unique("Morning")
        Dim captions As New List(Of String), strTime As String = Nothing
        Try
            OkOnPage("ALERTS", Sub(frm)
                                   Xdo("windowfocus " & frm.Handle.ToInt64 & " " & MoveTo(frm.cmdAddNew, frm.cmdAddNew.ClientRectangle) & " click 1")
                                   frm.gvAlert.SetFocusedRowCellValue("ALERTNAME", strName)
                                   frm.gvAlert.SetFocusedRowCellValue("ALERTTYPE", "Daily")
                                   frm.gvAlert.SetFocusedRowCellValue("ALERTTIME", Date.Today.AddHours(9.25))
                                   captions.AddRange(frm.gvAlert.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn).Where(Function(c) c.Visible).Select(Function(c) c.Caption))
                                   strTime = frm.gvAlert.GetRowCellDisplayText(frm.gvAlert.FocusedRowHandle, "ALERTTIME")
                               End Sub,
                     Sub() Assert.Equal("Daily 09:15", Scalar("SELECT ALERTTYPE || ' ' || SUBSTRING(CAST(ALERTTIME AS VARCHAR(30)) FROM 12 FOR 5) FROM USERALERTS WHERE ALERTNAME = @N", "N", strName)))
        Finally
            Exec("DELETE FROM USERALERTS WHERE ALERTNAME = @N", "N", strName)
        End Try
        Assert.Equal({"Name", "Frequency", "Day", "Time"}, captions.ToArray)
        Assert.Equal(Date.Today.AddHours(9.25).ToString("t"), strTime)
    End Sub

    <Fact>
    Public Sub TheImportPagesWatchFolderListShowsOnlyCaptionedColumns()
        StartClient()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lwf" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim shown As New List(Of String), blnEdit As Boolean
        OnDialog("frmLocalWFSetting") = Sub(f) f.BeginInvoke(Sub()
                                                                 Dim dlg As ZenriMex.frmLocalWFSetting = CType(f, ZenriMex.frmLocalWFSetting)
                                                                 dlg.txtName.Text = Unique("Scans")
                                                                 dlg.btnPath.Text = strDir
                                                                 dlg.btnOK.PerformClick()
                                                             End Sub)
        Try
            OnPage("IMPORT", Sub(frm)
                                 ' (a button that takes no focus: clicked as the mouse does it)
                                 GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.cmdAddLWF, {EventArgs.Empty})
                                 shown.AddRange(frm.gvCollectFolder.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn).Where(Function(c) c.Visible).Select(Function(c) c.FieldName))
                                 blnEdit = frm.cmdEditLWF.Enabled
                             End Sub)
        Finally
            Exec("DELETE FROM WATCHFOLDER WHERE FOLDERPATH = @P", "P", strDir)
        End Try
        Assert.Equal({"DELETEFROMSOURCE", "DESCRIPTION", "FOLDERNAME", "FOLDERPATH", "KEEPORIGINALDATE"}, shown.OrderBy(Function(c) c).ToArray)
        Assert.True(blnEdit)
    End Sub
End Class
