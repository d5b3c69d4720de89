' These handlers run the folder-search box and the favorites popup on the main form. A click on
' mruSrchFldr goes one of three ways. The first button turns the typed text into a SQL LIKE
' pattern and shows the search tree in place of the explorer tree. The second button closes that
' tree. A button tagged "FAV" rebuilds popupFavMenu from the user's favorites, and each item's Tag
' tells FavItem_ItemClick where to go. Shared state includes the FavItem field, the cached
' dsSaveSearch set, arrSpecialTags and the SYS_FAV_ITEMS switches read through objUserDefaults.
Imports System.Collections.Generic
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports System.Data.SqlClient
Imports CustControl
Imports System.Threading
Imports MelranexSearch
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declare variables..."

#End Region

    ''' <summary>
    ''' Picks its action by which button was pressed. Any exception is logged and shown only when
    ''' show_error is set.
    ''' </summary>
    Private Sub MruEdit1_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles mruSrchFldr.ButtonClick
        Try

            Dim strSearchFolderName As String
            Dim sString As String
            ' Button 0 is the search button; it runs the search only for non-blank text that is
            ' not the placeholder text from the resources.
            If e.Button Is mruSrchFldr.Properties.Buttons(0) Then
                If mruSrchFldr.Text.Trim <> "" And mruSrchFldr.Text <> My.Resources.frmMain_FolderSearch Then
                    sString = mruSrchFldr.Text.Trim
                    ' A true result from Checkstring for this character set stops the search after
                    ' a message that lists the same characters.
                    If Checkstring(sString, "/\:?|<>""") = True Then
                        XtraMessageBox.Show(objMain, Message("A140") + "' / \ : ? | < > """, DVCommon.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' The trimmed text is added to the recent list and passed to
                    ' Update_DtFolderSearch before the LIKE pattern is built.
                    Me.mruSrchFldr.Properties.Items.Add(mruSrchFldr.Text.Trim)
                    Update_DtFolderSearch(mruSrchFldr)
                    ' The pattern is built as follows: "*.*" gives "%", text with wildcards has
                    ' each * replaced by % (so "rep*" gives "rep%"), and plain text is wrapped in
                    ' % (so "rep" gives "%rep%").
                    If mruSrchFldr.Text.Trim = "*.*" Then
                        strSearchFolderName = "%"
                    Else
                        If mruSrchFldr.Text.Trim.Contains("*") Then
                            strSearchFolderName = mruSrchFldr.Text.Trim.Replace("*", "%")
                        Else
                            strSearchFolderName = "%" + mruSrchFldr.Text.Trim + "%"
                        End If
                    End If
                    ' Start 1 with count -1 replaces every "?" with the single-character LIKE
                    ' wildcard "_", so "a?c" becomes "%a_c%".
                    strSearchFolderName = Replace(strSearchFolderName, "?", "_", 1, -1, CompareMethod.Binary)
                    ReplaceSpecialSQLCharacters(strSearchFolderName)
                    ' switch to main tab
                    Dim p As DevExpress.XtraTab.XtraTabPage
                    ' The loop does not exit on a match, so if several pages carry the "<New Tab>"
                    ' tag, the last one is selected.
                    For Each p In tcmain.TabPages
                        If p.Tag = "<New Tab>" Then
                            tcmain.SelectedTabPage = p
                        End If
                    Next
                    ' The search results fill TrvTop, which then takes the place of trvExplorer
                    ' until CloseFolderSearchTree is called.
                    FillTreeSearch(strSearchFolderName)
                    TrvTop.Visible = True
                    trvExplorer.Visible = False

                    ' Pending window messages are handled before the tree panel is resized and the
                    ' popup closed.
                    Application.DoEvents()
                    pnlTreeTop.Height = 500
                    mruSrchFldr.ClosePopup()
                    ' Button 0 is hidden and tagged "Clear", and button 1 is shown, so the next
                    ' click goes to the branch that closes the tree.
                    mruSrchFldr.Properties.Buttons(0).Tag = "Clear"
                    mruSrchFldr.Properties.Buttons(0).Visible = False
                    mruSrchFldr.Properties.Buttons(1).Visible = True
                End If

                ' This also runs when the text was blank or the placeholder. The loop exits right
                ' after Remove because the item count has changed. The Int16 counter overflows
                ' past 32767 items.
                For i As Int16 = 0 To mruSrchFldr.Properties.Items.Count - 1
                    If mruSrchFldr.Properties.Items(i) = My.Resources.frmMain_FolderSearch Then
                        mruSrchFldr.Properties.Items.Remove(My.Resources.frmMain_FolderSearch)
                        Exit For
                    End If
                Next
            ElseIf e.Button Is mruSrchFldr.Properties.Buttons(1) Then
                ' The close button hides the search tree and removes the placeholder from the
                ' list, as the search branch does.
                CloseFolderSearchTree()
                For i As Int16 = 0 To mruSrchFldr.Properties.Items.Count - 1
                    If mruSrchFldr.Properties.Items(i) = My.Resources.frmMain_FolderSearch Then
                        mruSrchFldr.Properties.Items.Remove(My.Resources.frmMain_FolderSearch)
                        Exit For
                    End If
                Next
            ElseIf e.Button.Tag = "FAV" Then
                Dim objFavorites As MelranexBL.MelranexMisc.Favorites
                ' Old items are collected before ItemLinks.Clear so they can still be reached
                ' afterwards. Both handlers are detached before disposal, because an item may
                ' carry either one.
                Dim oldFavItems As New List(Of DevExpress.XtraBars.BarItem)
                For Each oldLink As DevExpress.XtraBars.BarItemLink In popupFavMenu.ItemLinks
                    oldFavItems.Add(oldLink.Item)
                Next
                popupFavMenu.ItemLinks.Clear()
                For Each oldItem As DevExpress.XtraBars.BarItem In oldFavItems
                    RemoveHandler oldItem.ItemClick, AddressOf FavItem_ItemClick
                    RemoveHandler oldItem.ItemClick, AddressOf mnuManageFavorites_ItemClick
                    oldItem.Dispose()
                Next
                ' "Manage Favorites" is always at link index 0 of the rebuilt menu.
                Dim bbiFavManage As DevExpress.XtraBars.BarButtonItem
                bbiFavManage = New DevExpress.XtraBars.BarButtonItem
                bbiFavManage.Caption = "Manage Favorites"
                bbiFavManage.Glyph = imglstmain.Images(48)
                bbiFavManage.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
                popupFavMenu.AddItem(bbiFavManage)
                AddHandler bbiFavManage.ItemClick, AddressOf mnuManageFavorites_ItemClick

                objFavorites = New MelranexBL.MelranexMisc.Favorites
                ''''''POPUP CONTENTS DISPLAY THE FOLDER LIST BY BELOW THREAD FILES ONLY
                Dim bbiFavFiles As DevExpress.XtraBars.BarButtonItem
                ' "Files" goes at link index 1 with tag "MWFL", and BeginGroup on that link draws
                ' a separator below Manage Favorites.
                bbiFavFiles = New DevExpress.XtraBars.BarButtonItem
                bbiFavFiles.Caption = "Files"
                bbiFavFiles.Glyph = imglstmain.Images(49)
                bbiFavFiles.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
                popupFavMenu.AddItem(bbiFavFiles)
                bbiFavFiles.Tag = "MWFL"
                AddHandler bbiFavFiles.ItemClick, AddressOf FavItem_ItemClick
                popupFavMenu.ItemLinks(1).BeginGroup = True

                Dim dtv As New DataTable
                ' Folder favorites come first. Each row gives an item whose caption is FFNAME and
                ' whose Tag is FFID, unless a saved-search match replaces the Tag below.
                dtv = objFavorites.GetFavoritesData(MelranexBL.mainmodule.FavoriteFillMode.FolderOnly, strUserId)
                For i As Int16 = 0 To dtv.Rows.Count - 1
                    FavItem = New DevExpress.XtraBars.BarButtonItem
                    ' Doubling "&" makes the menu show an ampersand literally instead of treating
                    ' it as a mnemonic marker.
                    FavItem.Caption = dtv.Rows(i)("FFNAME").ToString.Replace("&", "&&")
                    FavItem.Tag = dtv.Rows(i)("FFID").ToString
                    ' The glyph is chosen by the trimmed FFID. An id that matches none of these
                    ' values and does not start with "SS" is shown without a glyph.
                    If dtv.Rows(i)("FFID").ToString.Trim = "MW" Then
                        FavItem.Glyph = imglstmain.Images(29)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "WORKFLOW" Then
                        FavItem.Glyph = imglstmain.Images(36)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "WFLOWATM" Then
                        FavItem.Glyph = imglstmain.Images(37)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "WFLOWPBM" Then
                        FavItem.Glyph = imglstmain.Images(38)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "WFLOWMW" Then
                        FavItem.Glyph = imglstmain.Images(39)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "Calendar" Then
                        FavItem.Glyph = imglstmain.Images(41)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWPS" Then
                        FavItem.Glyph = imglstmain.Images(42)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWPSL" Then
                        FavItem.Glyph = imglstmain.Images(44)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWRL" Then
                        FavItem.Glyph = imglstmain.Images(45)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWSR" Then
                        FavItem.Glyph = imglstmain.Images(50)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWRA" Then
                        FavItem.Glyph = imglstmain.Images(32)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWRAC" Then
                        FavItem.Glyph = imglstmain.Images(33)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWRAA" Then
                        FavItem.Glyph = imglstmain.Images(34)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWRAN" Then
                        FavItem.Glyph = imglstmain.Images(35)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWCO" Then
                        FavItem.Glyph = imglstmain.Images(28)
                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "SHAREDSPAC" Then
                        FavItem.Glyph = imglstmain.Images(46)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWFL" Then
                        FavItem.Glyph = imglstmain.Images(31)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWFD" Then
                        FavItem.Glyph = imglstmain.Images(30)

                    ElseIf dtv.Rows(i)("FFID").ToString.Trim = "MWFLFD" Then
                        FavItem.Glyph = imglstmain.Images(43)

                    ElseIf dtv.Rows(i)("FFID").ToString.StartsWith("SS") Then
                        ' The SAVESEARCH query runs only while dsSaveSearch is Nothing, and later
                        ' rows reuse the cached set. It returns public searches (SECURITY '0')
                        ' plus those owned by the current user, with quotes in the user id
                        ' doubled.
                        If dsSaveSearch Is Nothing Then
                            dsSaveSearch = objDB.cmdDataset("SELECT SSNO,SSNAME,CONDFLG,SFNAME,SDESC,SCONT,SVERSION,SPATH,FILECREATED,CHECKEDBY,CONVERT(VARCHAR,FROM_DT,101)AS FROM_DT,CONVERT(VARCHAR,[THROUGH_DT],101) AS THROUGH_DT,FILEMODE,DAYS,SIZEMODE,FSIZE,OWNERID,SPROFILE,STEXT,VERSION,SEARCHTEXT,SNOTE,FLAGNAME,SFOLDERFILE,SOWNER,SECURITY,TYPEOFSEARCH, ARCHIVED, PS_CRDTCRITERIA, PS_CRDTVALUE, PS_MDDTCRITERIA, PS_MDDTVALUE, PS_TEXTINFILE, PS_DOCID FROM SAVESEARCH WHERE (SECURITY='0' OR SOWNER='" + Replace(strUserId, "'", "''") + "') AND SUBSTRING(SSNO,1,2)='SS' ORDER BY SSNAME")
                        End If
                        ' SS0001, SS0005 and SS9999 get one glyph and every other saved search
                        ' gets another.
                        If dtv.Rows(i)("FFID").ToString.Trim = "SS0001" Or dtv.Rows(i)("FFID").ToString.Trim = "SS0005" Or dtv.Rows(i)("FFID").ToString.Trim = "SS9999" Then
                            FavItem.Glyph = imglstmain.Images(27)
                        Else
                            FavItem.Glyph = imglstmain.Images(13)
                        End If


                        ' When a cached row has the same SSNO, the Tag becomes
                        ' "SSNO#SECURITY#SOWNER", for example "SS0012#0#U01". With no match, the
                        ' Tag stays the plain FFID.
                        Dim dr As EnumerableRowCollection(Of DataRow) = dsSaveSearch.Tables(0).AsEnumerable().Where(Function(n) n.Field(Of String)("SSNO") = dtv.Rows(i)("FFID").ToString.Trim)
                        Dim arrRow As EnumerableRowCollection(Of DataRow) = dr.Select(Function(n) n)
                        If arrRow.Count > 0 Then
                            FavItem.Tag = arrRow(0).Item("SSNO").ToString & "#" & arrRow(0).Item("SECURITY").ToString & "#" & arrRow(0).Item("SOWNER").ToString
                        End If

                    End If
                    FavItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
                    popupFavMenu.AddItem(FavItem)
                    AddHandler FavItem.ItemClick, AddressOf FavItem_ItemClick
                    ' The first row of each group gets BeginGroup, which puts a separator between
                    ' the groups.
                    If i = 0 Then popupFavMenu.ItemLinks(popupFavMenu.ItemLinks.Count - 1).BeginGroup = True
                Next
                dtv.Dispose()

                Dim dtvSpecial As New DataTable
                ' Special folders take their glyph index from GetIconIDX, using "AUM" followed by
                ' the row's ICONID.
                dtvSpecial = objFavorites.GetFavoritesData(MelranexBL.mainmodule.FavoriteFillMode.SpecialFolder, strUserId)
                For i As Int16 = 0 To dtvSpecial.Rows.Count - 1
                    FavItem = New DevExpress.XtraBars.BarButtonItem
                    FavItem.Caption = dtvSpecial.Rows(i)("FFNAME").ToString.Replace("&", "&&")
                    FavItem.Tag = dtvSpecial.Rows(i)("FFID").ToString
                    FavItem.Glyph = imglstmain.Images(GetIconIDX("AUM" & dtvSpecial.Rows(i)("ICONID"), 0, 0, False))
                    FavItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
                    popupFavMenu.AddItem(FavItem)
                    AddHandler FavItem.ItemClick, AddressOf FavItem_ItemClick
                    If i = 0 Then popupFavMenu.ItemLinks(popupFavMenu.ItemLinks.Count - 1).BeginGroup = True
                Next
                dtvSpecial.Dispose()
                objFavorites.Dispose()
                ' The popup opens at the current cursor position.
                popupFavMenu.ShowPopup(MousePosition)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Routes a favorite click by its Tag. A Nothing Tag throws on ToString, and that error reaches
    ''' the Catch, which logs it.
    ''' </summary>
    Private Sub FavItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            ' Tags missing from arrSpecialTags (compared trimmed and upper-cased) count as
            ' document favorites. They do nothing unless the "Documents" switch of SYS_FAV_ITEMS
            ' is on.
            If Not arrSpecialTags.Contains(e.Item.Tag.ToString.Trim.ToUpperInvariant) Then
                If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SYS_FAV_ITEMS, Nothing)("Documents") = False Then
                    Return
                End If

                ' Saved-search tags, including the "SSNO#SECURITY#SOWNER" form built by the popup,
                ' go to SaveSeach_item_click.
                If e.Item.Tag.ToString.StartsWith("SS") Then
                    SaveSeach_item_click(sender, e)
                Else
                    ' Only the text before the first ">" in the path GetPath returns for the tag
                    ' (called with "N") is opened.
                    Dim arrPath() As String = GetPath(e.Item.Tag, "N").Split(">")

                    OpenLocation(arrPath(0))
                End If
            Else
                ' With "My Workspace" turned off, only the tags listed here are blocked; other
                ' special tags such as "MWMD" still go on.
                If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SYS_FAV_ITEMS, Nothing)("My Workspace") = False Then
                    If e.Item.Tag.ToString.Trim = "MW" Or e.Item.Tag.ToString.Trim = "MWFLFD" Or e.Item.Tag.ToString.Trim = "MWFL" Or e.Item.Tag.ToString.Trim = "MWFD" _
                        Or e.Item.Tag.ToString.Trim = "Calendar" Or e.Item.Tag.ToString.Trim = "MWPS" Or e.Item.Tag.ToString.Trim = "MWPSL" Or e.Item.Tag.ToString.Trim = "MWRL" Or e.Item.Tag.ToString.Trim = "MWSR" _
                        Or e.Item.Tag.ToString.Trim = "MWRA" Or e.Item.Tag.ToString.Trim = "MWRAC" Or e.Item.Tag.ToString.Trim = "MWRAA" Or e.Item.Tag.ToString.Trim = "MWRAN" Or e.Item.Tag.ToString.Trim = "MWCO" Then
                        Return
                    End If
                End If
                ' The "Shared Space" and "Workflow" switches each block only their own tags.
                If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SYS_FAV_ITEMS, Nothing)("Shared Space") = False Then
                    If e.Item.Tag.ToString.Trim = "SHAREDSPAC" Then
                        Return
                    End If
                End If
                If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SYS_FAV_ITEMS, Nothing)("Workflow") = False Then
                    If e.Item.Tag.ToString.Trim = "WORKFLOW" Or e.Item.Tag.ToString.Trim = "WFLOWATM" Or e.Item.Tag.ToString.Trim = "WFLOWPBM" Or e.Item.Tag.ToString.Trim = "WFLOWMW" Then
                        Return
                    End If
                End If

                Dim nodfound As TreeListNode
                ' The menu tag "SHAREDSPAC" is matched against the tree PATH value "SHAREDSPACE".
                ' Every other tag is looked up as it is.
                If e.Item.Tag.ToString.Trim = "SHAREDSPAC" Then
                    nodfound = trvExplorer.FindNodeByFieldValue("PATH", "SHAREDSPACE")
                Else
                    nodfound = trvExplorer.FindNodeByFieldValue("PATH", e.Item.Tag.ToString.Trim)
                End If

                ' If no explorer node has that PATH, the click does nothing.
                If nodfound IsNot Nothing Then
                    gvActiveView.ClearSelection()
                    trvExplorer.SetFocusedNode(nodfound)

                    ' Tags are compared upper-cased, so the "Calendar" tag matches "CALENDAR".
                    ' Tags not listed here, such as the workflow ones, get the "Explorer" context.
                    If e.Item.Tag.ToString.Trim.ToUpperInvariant = "MWMD" Then
                        setModuleContext("Dashboard")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "MWPS" Then
                        setModuleContext("PUBLICSHARE")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "MWRL" Then
                        setModuleContext("REQUESTLINK")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "MWPSL" Then
                        setModuleContext("SHAREREQUEST")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "CALENDAR" Then
                        setModuleContext("Calendar")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "SHAREDSPAC" Then
                        setModuleContext("SHAREDSPACE")
                    ElseIf e.Item.Tag.ToString.Trim.ToUpperInvariant = "MWSR" Then
                        setModuleContext("SIGNREQUEST")
                    Else
                        setModuleContext("Explorer")
                    End If


                    ' The tab page is filled after the node is focused and the context is set.
                    ' blnClickOnGrid is set before MenuOnKeyUp is called on the focused node with
                    ' "E".
                    FillTabPage()
                    trvExplorer.Select()
                    gvActiveView.Focus()
                    blnClickOnGrid = True
                    MenuOnKeyUp(trvExplorer.FocusedNode, "E")
                    pnlWFtoolbar.Visible = False
                End If
            End If


        Catch ex As Exception
            ' Errors here are written to the local log only and are never shown to the user.
            WriteLogError(DVCommon.ModMain.LogLocation.Local, ex)
        End Try
    End Sub

End Class
