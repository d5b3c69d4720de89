' Sets up and fills the watch-folder grid on the filing form. GridSetting fixes the look of
' gvFiledata, hides the bookkeeping columns, and sizes the visible ones as fractions of the grid's
' current width. FillGridServerWF and FillGridLocalWF each query WATCHFOLDER, rebuild the shared
' dtTable with one row per folder, apply the user's saved sort and rebind gdFileData. Each fill
' clears dtTable first, so only the most recent fill's folders are shown. All three methods log
' any exception and show it in a message box only when show_error is True.
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports System.Security.Permissions
Imports DevExpress.XtraGrid.Columns
Imports Microsoft.Win32
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports System.IO
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors.TextEdit
Imports ZenriMex.MelraNexApp
Imports System.Collections.Generic
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Show Filed data in Grid"
    ''' <summary>
    ''' Sets up the grid columns for the watch folder list.
    ''' </summary>
    Private Sub GridSetting()
        Try

            gvFiledata.OptionsView.ShowGroupPanel = False
            gvFiledata.OptionsView.ShowFilterPanel = False
            gvFiledata.OptionsView.ShowIndicator = False
            gvFiledata.OptionsView.ShowFooter = False
            gvFiledata.OptionsView.ShowHorzLines = False
            gvFiledata.OptionsView.ShowVertLines = False
            gvFiledata.FocusRectStyle = DrawFocusRectStyle.None
            gvFiledata.OptionsSelection.EnableAppearanceFocusedCell = False
            gvFiledata.OptionsSelection.EnableAppearanceHideSelection = True
            ' Row striping comes from the stored user defaults, so the values must convert with
            ' CBool or the Catch below runs and the remaining setup is skipped.
            gvFiledata.OptionsView.EnableAppearanceEvenRow = CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ResultGridRowOdd))
            gvFiledata.OptionsView.EnableAppearanceOddRow = CBool(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ResultGridRowEven))
            gvFiledata.OptionsMenu.EnableColumnMenu = False
            gvFiledata.OptionsMenu.EnableFooterMenu = False
            gvFiledata.OptionsMenu.EnableGroupPanelMenu = True
            gvFiledata.OptionsView.ColumnAutoWidth = False
            gvFiledata.OptionsSelection.MultiSelect = True
            gvFiledata.OptionsBehavior.Editable = False
            gvFiledata.OptionsCustomization.AllowFilter = True
            gvFiledata.OptionsCustomization.AllowGroup = True
            ' VisibleIndex -1 hides a column but keeps it in the data source, so TAG can still
            ' drive sorting and ID, PATH and DESCRIPTION stay readable from the bound rows.
            gvFiledata.Columns("TAG").VisibleIndex = -1
            gvFiledata.Columns("SIZE").VisibleIndex = -1
            gvFiledata.Columns("ID").VisibleIndex = -1
            gvFiledata.Columns("PATH").VisibleIndex = -1
            gvFiledata.Columns("THUMBNAIL").VisibleIndex = -1
            gvFiledata.Columns("ACCESSED DATE").VisibleIndex = -1
            gvFiledata.Columns("DESCRIPTION").VisibleIndex = -1


            gvFiledata.Columns("NAME").Caption = My.Resources.clsGrid_Cap_FName
            gvFiledata.Columns("DISPLAY SIZE").Caption = My.Resources.clsGrid_Cap_DisplaySize
            gvFiledata.Columns("ACCESSED DATE").Caption = My.Resources.clsGrid_Cap_AccessedDt
            gvFiledata.Columns("MODIFIED DATE").Caption = My.Resources.clsGrid_Cap_ModifiedDt
            gvFiledata.Columns("CREATED DATE").Caption = My.Resources.clsGrid_Cap_CreatedDt
            gvFiledata.Columns("PAGE COUNT").Caption = My.Resources.clsGrid_Cap_PageCount

            ' Widths are percentages of gdFileData's width at the moment this runs, and the Double
            ' result is stored in an Integer width. For example, an 800-pixel grid gives NAME 400,
            ' DISPLAY SIZE 56, CREATED and MODIFIED DATE 96 each, and ACCESSED DATE 80.
            gvFiledata.Columns("NAME").Width = gdFileData.Width * 50 / 100
            gvFiledata.Columns("DISPLAY SIZE").Width = gdFileData.Width * 7 / 100
            gvFiledata.Columns("CREATED DATE").Width = gdFileData.Width * 12 / 100
            gvFiledata.Columns("MODIFIED DATE").Width = gdFileData.Width * 12 / 100
            gvFiledata.Columns("ACCESSED DATE").Width = gdFileData.Width * 10 / 100
            gvFiledata.Columns("ICON").Width = 25

            ' iconCombo is attached as the ICON column's editor, so the integer ICON value is
            ' displayed through it. Editing stays off here, and the whole view is already
            ' non-editable.
            gvFiledata.Columns("ICON").OptionsColumn.AllowEdit = True
            gvFiledata.Columns("ICON").ColumnEdit = iconCombo
            gvFiledata.Columns("ICON").OptionsColumn.AllowEdit = False
            ' Pinning ICON at index 0 without move, resize or caption keeps it as a fixed 25-pixel
            ' image column at the left edge.
            gvFiledata.Columns("ICON").VisibleIndex = 0
            gvFiledata.Columns("ICON").OptionsColumn.AllowEdit = False
            gvFiledata.Columns("ICON").OptionsFilter.AllowFilter = False
            gvFiledata.Columns("ICON").OptionsFilter.AllowAutoFilter = False
            gvFiledata.Columns("ICON").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
            gvFiledata.Columns("ICON").OptionsColumn.AllowMove = False
            gvFiledata.Columns("ICON").OptionsColumn.ShowCaption = False
            gvFiledata.Columns("ICON").OptionsColumn.AllowSize = False
            ' The "G" format string shows the general date with long time in the current culture.
            gvFiledata.Columns("CREATED DATE").DisplayFormat.FormatType = FormatType.DateTime
            gvFiledata.Columns("CREATED DATE").DisplayFormat.FormatString = "G"
            gvFiledata.Columns("MODIFIED DATE").DisplayFormat.FormatType = FormatType.DateTime
            gvFiledata.Columns("MODIFIED DATE").DisplayFormat.FormatString = "G"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error = True) Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the datagrid with WFs
    ''' </summary>
    Public Sub FillGridServerWF()
        Try
            Dim drwNew As DataRow
            Dim iCountLoop As Integer
            Dim dtsFiledata As New DataSet

            ' Admins get every global folder (LOCAL_GLOBALWATCHFOLDER = 1) that is not marked
            ' deleted and has no LOCATION. Other users get only the folders that
            ' WATCHFOLDERSECURITY grants to their user id or to a group they belong to.
            If blnIsAdmin Then
                dtsFiledata = objDB.cmdDataset("SELECT DISTINCT(WF.WFID),WF.FOLDERNAME,WF.FOLDERPATH,WF.DESCRIPTION FROM WATCHFOLDER WF " & _
                                                     "WHERE WF.LOCAL_GLOBALWATCHFOLDER = 1 AND WF.WF_DELETED_MARKED='False' AND LOCATION IS NULL ORDER BY WF.FOLDERNAME")
            Else
                ' DISTINCT keeps a folder from appearing twice when it is granted both to the user
                ' and to one of the user's groups. Doubling single quotes lets strUserId sit
                ' inside the SQL string literal.
                dtsFiledata = objDB.cmdDataset(String.Format("SELECT DISTINCT(WF.WFID),WF.FOLDERNAME,WF.FOLDERPATH,WF.DESCRIPTION FROM WATCHFOLDER WF " & _
                                                                    "JOIN WATCHFOLDERSECURITY WFS ON WFS.WFID=WF.WFID " & _
                                                                                  "WHERE WF.LOCAL_GLOBALWATCHFOLDER = 1 AND (WFS.USERID='{0}' " & _
                                                                                  "OR WFS.USERID IN(SELECT GROUPID FROM USERGROUP WHERE USERID='{0}')) AND " & _
                                                                                  " WF.WF_DELETED_MARKED='False' AND LOCATION IS NULL ORDER BY WF.FOLDERNAME ", Replace(strUserId, "'", "''")))
            End If

            ' AcceptChanges after Clear leaves dtTable empty with no pending row states before the
            ' new rows are added.
            dtTable.Rows.Clear()
            dtTable.AcceptChanges()

            For iCountLoop = 0 To dtsFiledata.Tables(0).Rows.Count - 1
                drwNew = dtTable.NewRow()
                drwNew.Item("NAME") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("FOLDERNAME")
                drwNew.Item("PATH") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("FOLDERPATH")
                ' ICON is an index into objMain.imglstmain. The THUMBNAIL below is taken from the
                ' same index, so both columns show the same image.
                drwNew.Item("ICON") = 26
                drwNew.Item("DESCRIPTION") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("DESCRIPTION")
                drwNew.Item("CREATED DATE") = DBNull.Value
                drwNew.Item("MODIFIED DATE") = DBNull.Value
                drwNew.Item("ACCESSED DATE") = DBNull.Value
                ' Every folder row gets TAG "b". Because TAG is the first sort key, the saved sort
                ' order decides how the folders are arranged.
                drwNew.Item("TAG") = "b"
                drwNew.Item("PAGE COUNT") = DBNull.Value

                ' The server fill stores WFID as a string, while the local fill stores the raw
                ' database value.
                drwNew.Item("ID") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("WFID").ToString

                drwNew.Item("THUMBNAIL") = CType(objMain.imglstmain.Images.Item(drwNew.Item("ICON")), Image)
                dtTable.Rows.Add(drwNew)
            Next
            ' The command that objDB used for the query is disposed once its rows have been copied
            ' into dtTable.
            objDB.sqlcmd.Dispose()


            ' The saved setting is a sort expression that uses " 1" and " 2" as direction codes.
            ' For example, "NAME 2" becomes "NAME DESC", and the view sort becomes "TAG,NAME
            ' DESC". An empty setting sorts by TAG alone.
            sortString_WF = Convert.ToString(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SortOrder_WF))


            If sortString_WF <> String.Empty Then
                sortString_WF = sortString_WF.Replace(" 1", " ASC")
                sortString_WF = sortString_WF.Replace(" 2", " DESC")

                dtTable.DefaultView.Sort = "TAG" & "," & sortString_WF
            Else
                dtTable.DefaultView.Sort = "TAG"
            End If
            ' Binding dtTable applies its DefaultView sort in the grid.
            gdFileData.DataSource = dtTable
            ' gvFiledata is reassigned to the grid's current main view, so later code that uses
            ' gvFiledata works on the view actually showing these rows.
            gvFiledata = gdFileData.MainView
            dtsFiledata.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error = True) Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Fills the grid with the current user's local watch folders for this computer. It follows the
    ''' same row-building, sorting and binding steps as FillGridServerWF.
    ''' </summary>
    Public Sub FillGridLocalWF()
        Try
            Dim drwNew As DataRow
            Dim iCountLoop As Integer
            Dim dtsFiledata As New DataSet
            ' Local folders are rows with LOCAL_GLOBALWATCHFOLDER = 0 that match both strUserId
            ' and strComputerName. Quotes are doubled so both values can sit inside the SQL
            ' literals.
            dtsFiledata = objDB.cmdDataset(String.Format("SELECT WFID,FOLDERNAME,FOLDERPATH,DESCRIPTION FROM WATCHFOLDER WHERE USERID = '{0}' AND LOCAL_GLOBALWATCHFOLDER = 0 AND COMPUTERNAME = '{1}' ORDER BY FOLDERNAME", Replace(strUserId, "'", "''"), Replace(strComputerName, "'", "''")))

            ' Clearing and accepting first replaces any server folders that were loaded before,
            ' because both fills share dtTable.
            dtTable.Rows.Clear()
            dtTable.AcceptChanges()

            For iCountLoop = 0 To dtsFiledata.Tables(0).Rows.Count - 1
                drwNew = dtTable.NewRow()
                drwNew.Item("NAME") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("FOLDERNAME")
                drwNew.Item("PATH") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("FOLDERPATH")
                drwNew.Item("ICON") = 26
                drwNew.Item("DESCRIPTION") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("DESCRIPTION")
                drwNew.Item("CREATED DATE") = DBNull.Value
                drwNew.Item("MODIFIED DATE") = DBNull.Value
                drwNew.Item("ACCESSED DATE") = DBNull.Value
                drwNew.Item("TAG") = "b"
                drwNew.Item("ID") = dtsFiledata.Tables(0).Rows(iCountLoop).Item("WFID")
                drwNew.Item("PAGE COUNT") = DBNull.Value
                ' The image is stored as returned by the image list, without the explicit Image
                ' cast the server fill uses.
                drwNew.Item("THUMBNAIL") = objMain.imglstmain.Images.Item(drwNew.Item("ICON"))


                dtTable.Rows.Add(drwNew)
            Next
            objDB.sqlcmd.Dispose()


            sortString_WF = Convert.ToString(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SortOrder_WF))

            ' The direction codes are translated the same way as in the server fill, so both lists
            ' follow one saved sort setting.
            If sortString_WF <> String.Empty Then
                sortString_WF = sortString_WF.Replace(" 1", " ASC")
                sortString_WF = sortString_WF.Replace(" 2", " DESC")

                dtTable.DefaultView.Sort = "TAG" & "," & sortString_WF
            Else
                dtTable.DefaultView.Sort = "TAG"
            End If
            gdFileData.DataSource = dtTable
            ' The view is re-read after binding so that later code using gvFiledata works on the
            ' grid's current view.
            gvFiledata = gdFileData.MainView
            dtsFiledata.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error = True) Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region
End Class
