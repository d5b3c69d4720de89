' Fills the DevExpress explorer grid of clsGrid and prepares its data. It adds a self-referencing
' relation to the master DataSet, builds a row of one file's property values with columns typed
' from the database, and lists fixed navigation entries for the workflow, workspace and
' recent-document views. The three Fill methods share one path: GridTable supplies an empty table,
' and each fixed row gets a resource name, a PATH/ID code and an image index stored both as ICON
' and as the THUMBNAIL image from objmain.imglstmain, before the table is bound to gdExplorer.
' blnthumbnail decides whether the grid's MainView goes to lvexplorer or gvExplorer, and that view
' and the table are published through objmain.gvActiveView and objmain.ActiveTable. Every method
' catches its own errors, writes them with WriteLog and shows them only when show_error is set.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraPrinting
Imports System.Windows.Forms


Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports System.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraRichEdit.Model
Imports Microsoft.Win32.TaskScheduler
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports DVCommon

Partial Public Class clsGrid
    Implements IDisposable

    ''' <summary>
    ''' Adds a relation named "All" inside the first table of dsMaster, from column ID to column
    ''' FOLDERHEADERID, so each row can reach the rows whose FOLDERHEADERID equals its ID. The final
    ''' False creates no unique or foreign-key constraints, so child values without a matching
    ''' parent are still accepted. A second call on the same DataSet throws, because a DataSet
    ''' refuses two relations with the same name.
    ''' </summary>
    Public Sub setRelation()
        ' Set a relationship between the columns
        Dim dcParent As DataColumn
        Dim dcChild As DataColumn
        dcParent = dsMaster.Tables.Item(0).Columns("ID")
        dcChild = dsMaster.Tables.Item(0).Columns("FOLDERHEADERID")
        dsMaster.Relations.Add("All", dcParent, dcChild, False)
    End Sub

    ''' <summary>
    ''' Builds one row of dtTab holding the property values of file strFileID. It first adds to
    ''' dtTab a typed column for each of the file's properties whose ID is listed in arrPropList and
    ''' that dtTab lacks. It then creates drProperty from dtTab and copies in each value whose
    ''' property name is a column. drProperty is returned through ByRef and is not added to dtTab
    ''' here. On failure it keeps whatever was set before the error, or the caller's original value
    ''' if the error came before the row was created.
    ''' </summary>
    Private Sub ShowProperty(ByVal strFileID As String, ByRef drProperty As DataRow, ByVal dtTab As DataTable, ByRef arrList As ArrayList, ByVal strFolderID As String)
        ''Create dynamic column if any proeprty not avaiable in datatable and populate the dtTab datatable with
        ''first record from DataTable and then return the datarow which will be added into gridView and rearrange the columns like Folder

        Try


            ' The query yields name (0), ID (1), value (2) and DATATYPE (3) for each of the file's
            ' properties that also has a FOLDERSETTING entry, ordered by FOLDERSETTING.ORDERID;
            ' the loops below read these positions. Single quotes in the file ID are doubled so
            ' they stay inside the string literal. Rows that agree on all grouped columns are
            ' collapsed into one.
            Dim folderprop As String = "SELECT PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, FILEPROFILE.PROPERTYVALUE,PROPERTIES.DATATYPE " &
                      "  FROM (FILEPROFILE INNER JOIN FOLDERSETTING ON FILEPROFILE.PROPERTYID = FOLDERSETTING.PROPERTYID) INNER JOIN PROPERTIES ON (FILEPROFILE.PROPERTYID = PROPERTIES.PROPERTYID) AND (FOLDERSETTING.PROPERTYID = PROPERTIES.PROPERTYID)" &
                      "  WHERE(((FILEPROFILE.FILEID) = '" & strFileID.ToString.Replace("'", "''") & "')) " &
                      " GROUP BY PROPERTIES.PROPERTYNAME, PROPERTIES.PROPERTYID, FILEPROFILE.PROPERTYVALUE, FOLDERSETTING.ORDERID,PROPERTIES.DATATYPE   ORDER BY FOLDERSETTING.ORDERID;"
            Dim ds As DataSet = objDB.cmdDataset(folderprop)


            ' A column is created only for properties whose ID, compared as text, appears in
            ' arrPropList.
            For irow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                For j As Integer = 0 To arrPropList.Count - 1
                    If arrPropList.Item(j).ToString = ds.Tables(0).Rows(irow).Item(1).ToString Then
                        ' The name check keeps columns unique: a second row with the same property
                        ' name, or a column left from an earlier call, is not added again and
                        ' keeps its first type.
                        If dtTab.Columns.Contains(ds.Tables(0).Rows(irow).Item(0).ToString()) = False Then
                            Dim propCol As DataColumn
                            ' "Date" maps to DateTime, "Numeric" to Double, and any other
                            ' DATATYPE, empty included, to String; the comparison is
                            ' case-sensitive.
                            If ds.Tables(0).Rows(irow).Item("DATATYPE").ToString() = "Date" Then
                                propCol = New DataColumn(ds.Tables(0).Rows(irow).Item(0).ToString, System.Type.GetType("System.DateTime"))
                            ElseIf ds.Tables(0).Rows(irow).Item("DATATYPE").ToString() = "Numeric" Then
                                propCol = New DataColumn(ds.Tables(0).Rows(irow).Item(0).ToString, System.Type.GetType("System.Double"))
                            Else
                                propCol = New DataColumn(ds.Tables(0).Rows(irow).Item(0).ToString, System.Type.GetType("System.String"))
                            End If

                            dtTab.Columns.Add(propCol)
                        End If

                    End If
                Next
            Next

            ' NewRow takes dtTab's current schema, so it must follow the column loop for the new
            ' columns to be part of the row.
            drProperty = dtTab.NewRow
            For irow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' This pass ignores arrPropList: any property whose name already is a column of
                ' dtTab is filled, including columns created by earlier calls.
                If dtTab.Columns.Contains(ds.Tables(0).Rows(irow).Item(0).ToString()) Then
                    If ds.Tables(0).Rows(irow).Item(3).ToString() = "Date" Then
                        ' Blank date text is skipped and the cell keeps its default value.
                        If Not ds.Tables(0).Rows(irow).Item(2).ToString().Trim() = "" Then


                            ' The text is read as month/day/year: "a/b/c" becomes New DateTime(c,
                            ' a, b). Fewer than three parts, or a part that is not a whole number,
                            ' throws into the Catch and stops the copy, so later properties stay
                            ' unset.
                            Dim date_array = ds.Tables(0).Rows(irow).Item(2).ToString().Split("/"c)
                            Dim user_date As New DateTime(CInt(date_array(2)), CInt(date_array(0)), CInt(date_array(1)))
                            drProperty(ds.Tables(0).Rows(irow).Item(0).ToString()) = user_date
                        End If
                    Else
                        ' Other values are stored as text; for a Double column the DataRow
                        ' converts the text, and text that is not a number throws into the Catch.
                        drProperty(ds.Tables(0).Rows(irow).Item(0).ToString()) = ds.Tables(0).Rows(irow).Item(2).ToString
                    End If
                End If
            Next

            ' Releases the query result; drProperty holds its own values and does not depend on
            ' ds.
            ds.Clear()
            ds.Dispose()

        Catch ex As Exception
            ' The exception is not rethrown, so the caller sees no failure apart from what
            ' drProperty contains.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Lists the workflow root entries: two fixed rows, plus a third only when
    ''' objmain.IsWorkflowManagerWatcher is True, using image indices 37, 38 and 39.
    ''' </summary>
    Private Sub FillWorkflowNodes()
        Dim dtDocs As DataTable = Nothing
        Try

            ' Every column named below must exist in the GridTable schema, or the assignment
            ' throws into the Catch.
            dtDocs = GridTable()
            Dim drRow As DataRow = dtDocs.NewRow
            drRow("NAME") = My.Resources.clsTree_DVRootNodeWorkflow1
            drRow("PATH") = "WFLOWATM"
            drRow("ICON") = 37
            drRow("DESCRIPTION") = My.Resources.MWWFDesc1
            drRow("TAG") = "b1"
            drRow("ID") = "WFLOWATM"
            ' Each navigation row gets the same filler values: DBNull for CHECK OUT, DOCTYPE "0",
            ' FLAGICON -1 and empty PREV, NEXT, PAGENO, SEID and OWNERID.
            drRow("CHECK OUT") = DBNull.Value
            drRow("DOCTYPE") = "0"
            drRow("THUMBNAIL") = objmain.imglstmain.Images(37)
            drRow("FLAGICON") = -1
            drRow("PREV") = ""
            drRow("NEXT") = ""
            drRow("PAGENO") = ""
            drRow("SEID") = ""
            drRow("OWNERID") = ""

            dtDocs.Rows.Add(drRow)
            Dim drFAV As DataRow = dtDocs.NewRow
            drFAV("NAME") = My.Resources.clsTree_DVRootNodeWorkflow3
            drFAV("PATH") = "WFLOWPBM"
            drFAV("ICON") = 38
            drFAV("DESCRIPTION") = My.Resources.MWWFDesc3
            drFAV("TAG") = "b2"
            drFAV("ID") = "WFLOWPBM"
            drFAV("CHECK OUT") = DBNull.Value
            drFAV("DOCTYPE") = "0"
            drFAV("THUMBNAIL") = objmain.imglstmain.Images(38)
            drFAV("FLAGICON") = -1
            drFAV("PREV") = ""
            drFAV("NEXT") = ""
            drFAV("PAGENO") = ""
            drFAV("SEID") = ""
            drFAV("OWNERID") = ""

            dtDocs.Rows.Add(drFAV)
            If objmain.IsWorkflowManagerWatcher = True Then
                Dim drWorkflow As DataRow = dtDocs.NewRow
                drWorkflow("NAME") = My.Resources.clsTree_DVRootNodeWorkflow4
                drWorkflow("PATH") = "WFLOWMW"
                drWorkflow("ICON") = 39
                drWorkflow("DESCRIPTION") = My.Resources.MWWFDesc4
                drWorkflow("TAG") = "b3"
                drWorkflow("ID") = "WFLOWMW"
                drWorkflow("CHECK OUT") = DBNull.Value
                drWorkflow("DOCTYPE") = "0"
                drWorkflow("THUMBNAIL") = objmain.imglstmain.Images(39)
                drWorkflow("FLAGICON") = -1
                drWorkflow("PREV") = ""
                drWorkflow("NEXT") = ""
                drWorkflow("PAGENO") = ""
                drWorkflow("SEID") = ""
                drWorkflow("OWNERID") = ""
                dtDocs.Rows.Add(drWorkflow)
            End If
            ' Binding happens before the view choice, so the MainView stored below already shows
            ' dtDocs.
            gdExplorer.DataSource = dtDocs
            ' Only the field chosen by blnthumbnail receives MainView; the other keeps its
            ' previous object, and objmain.gvActiveView points to the one chosen.
            If blnthumbnail Then
                lvexplorer.OptionsBehavior.ScrollVisibility = CType(-1, DevExpress.XtraGrid.Views.Base.ScrollVisibility)
                lvexplorer = gdExplorer.MainView
                objmain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objmain.gvActiveView = gvExplorer
            End If
            objmain.ActiveTable = dtDocs
            ' Column setup applies only to the list view: ICON is drawn with iconCombo at the
            ' first position and FLAGICON with imgFlagRepo at the second, while a VisibleIndex of
            ' -1 hides VERSION and TYPE.
            If blnthumbnail = False Then
                ' AllowEdit is turned on while the editor is assigned and off right after, so the
                ' column ends up read-only with the editor still attached.
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("ICON").ColumnEdit = iconCombo
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("ICON").VisibleIndex = 0
                gvExplorer.Columns("ICON").OptionsFilter.AllowFilter = True
                gvExplorer.Columns("VERSION").VisibleIndex = -1
                gvExplorer.Columns("TYPE").VisibleIndex = -1
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                ' FLAGICON shows no header caption and cannot be resized by the user.
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs on both the success and the error path.
            dtDocs.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Lists the My Workspace entries in fixed order: Favorites, Public Share only when
    ''' blnEnterpriseEdition is True, then Calendar, Recent and Checked Out, so the grid holds four
    ''' or five rows.
    ''' </summary>
    Private Sub FillMyWorkSpace()
        Dim dtDocs As DataTable = Nothing
        Try

            dtDocs = GridTable()
            Dim drRow As DataRow = dtDocs.NewRow
            drRow("NAME") = My.Resources.frmNewTask_Favorites
            drRow("PATH") = "MWFLFD"
            drRow("ICON") = 43
            ' Unlike the other rows, this DESCRIPTION is a literal rather than a resource string.
            drRow("DESCRIPTION") = "Favorites"
            drRow("TAG") = "b"
            drRow("ID") = "MWFLFD"
            drRow("CHECK OUT") = DBNull.Value
            drRow("DOCTYPE") = "0"
            ' The image index is read back from the ICON cell just set (43), so this row's
            ' thumbnail matches its icon just as the hard-coded indices do in the other rows.
            Dim imgIcon As Image = objmain.imglstmain.Images(drRow("ICON"))
            drRow("THUMBNAIL") = imgIcon
            drRow("FLAGICON") = -1
            drRow("PREV") = ""
            drRow("NEXT") = ""
            drRow("PAGENO") = ""
            drRow("SEID") = ""
            drRow("OWNERID") = ""

            dtDocs.Rows.Add(drRow)
            If blnEnterpriseEdition Then
                Dim drPublic As DataRow = dtDocs.NewRow
                drPublic("NAME") = My.Resources.Clstree_PublicShare
                drPublic("PATH") = "MWPSL"
                drPublic("ICON") = 44
                drPublic("DESCRIPTION") = My.Resources.MWPSDESC
                drPublic("TAG") = "b"
                drPublic("ID") = "MWPSL"
                drPublic("CHECK OUT") = DBNull.Value
                drPublic("DOCTYPE") = "0"
                drPublic("THUMBNAIL") = objmain.imglstmain.Images(44)
                drPublic("FLAGICON") = -1
                drPublic("PREV") = ""
                drPublic("NEXT") = ""
                drPublic("PAGENO") = ""
                drPublic("SEID") = ""
                drPublic("OWNERID") = ""
                dtDocs.Rows.Add(drPublic)
            End If
            Dim drCalendar As DataRow = dtDocs.NewRow
            drCalendar("NAME") = My.Resources.txtCalendar
            drCalendar("PATH") = "Calendar"
            drCalendar("ICON") = 41
            drCalendar("DESCRIPTION") = My.Resources.CALDESC
            drCalendar("TAG") = "b"
            drCalendar("ID") = "Calendar"
            drCalendar("CHECK OUT") = DBNull.Value
            drCalendar("DOCTYPE") = "0"
            drCalendar("THUMBNAIL") = objmain.imglstmain.Images(41)
            drCalendar("FLAGICON") = -1
            drCalendar("PREV") = ""
            drCalendar("NEXT") = ""
            drCalendar("PAGENO") = ""
            drCalendar("SEID") = ""
            drCalendar("OWNERID") = ""

            dtDocs.Rows.Add(drCalendar)
            Dim drRecent As DataRow = dtDocs.NewRow
            drRecent("NAME") = My.Resources.clsTree_DVRootNode4
            drRecent("PATH") = "MWRA"
            drRecent("ICON") = 32
            drRecent("DESCRIPTION") = My.Resources.MWRADesc
            drRecent("TAG") = "b"
            drRecent("ID") = "MWRA"
            drRecent("CHECK OUT") = DBNull.Value
            drRecent("DOCTYPE") = "0"
            drRecent("THUMBNAIL") = objmain.imglstmain.Images(32)
            drRecent("FLAGICON") = -1
            drRecent("PREV") = ""
            drRecent("NEXT") = ""
            drRecent("PAGENO") = ""
            drRecent("SEID") = ""
            drRecent("OWNERID") = ""

            dtDocs.Rows.Add(drRecent)
            Dim drCheckedOut As DataRow = dtDocs.NewRow
            drCheckedOut("NAME") = My.Resources.clsTree_DVRootNode1
            drCheckedOut("PATH") = "MWCO"
            drCheckedOut("ICON") = 28
            drCheckedOut("DESCRIPTION") = My.Resources.MWCODesc
            drCheckedOut("TAG") = "b"
            drCheckedOut("ID") = "MWCO"
            drCheckedOut("CHECK OUT") = DBNull.Value
            drCheckedOut("DOCTYPE") = "0"
            drCheckedOut("THUMBNAIL") = objmain.imglstmain.Images(28)
            drCheckedOut("FLAGICON") = -1
            drCheckedOut("PREV") = ""
            drCheckedOut("NEXT") = ""
            drCheckedOut("PAGENO") = ""
            drCheckedOut("SEID") = ""
            drCheckedOut("OWNERID") = ""

            dtDocs.Rows.Add(drCheckedOut)
            ' Binding and view selection follow the same order as in FillWorkflowNodes.
            gdExplorer.DataSource = dtDocs
            If blnthumbnail Then
                lvexplorer.OptionsBehavior.ScrollVisibility = CType(-1, DevExpress.XtraGrid.Views.Base.ScrollVisibility)
                lvexplorer = gdExplorer.MainView
                objmain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objmain.gvActiveView = gvExplorer
            End If
            objmain.ActiveTable = dtDocs
            ' Same list-view column setup as in FillWorkflowNodes.
            If blnthumbnail = False Then
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("ICON").ColumnEdit = iconCombo
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("ICON").VisibleIndex = 0
                gvExplorer.Columns("ICON").OptionsFilter.AllowFilter = True
                gvExplorer.Columns("VERSION").VisibleIndex = -1
                gvExplorer.Columns("TYPE").VisibleIndex = -1
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            dtDocs.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Lists the three recent-document entries in the order accessed, new, added, with image
    ''' indices 33, 35 and 34. Here the view is picked before DataSource is set, the reverse of the
    ''' other two Fill methods.
    ''' </summary>
    Private Sub FillRecentDocument()
        Dim dtDocs As DataTable = Nothing
        Try


            dtDocs = GridTable()
            Dim drAccessed As DataRow = dtDocs.NewRow
            drAccessed("NAME") = My.Resources.clsTree_DVRootNode5
            drAccessed("PATH") = "MWRAC"
            drAccessed("ICON") = 33
            drAccessed("DESCRIPTION") = My.Resources.MWRACDesc
            drAccessed("TAG") = "b"
            drAccessed("ID") = "MWRAC"
            drAccessed("CHECK OUT") = DBNull.Value
            drAccessed("DOCTYPE") = "0"
            drAccessed("THUMBNAIL") = objmain.imglstmain.Images(33)
            drAccessed("FLAGICON") = -1
            drAccessed("PREV") = ""
            drAccessed("NEXT") = ""
            drAccessed("PAGENO") = ""
            drAccessed("SEID") = ""
            drAccessed("OWNERID") = ""

            dtDocs.Rows.Add(drAccessed)
            Dim drNewDoc As DataRow = dtDocs.NewRow
            drNewDoc("NAME") = My.Resources.clsTree_DVRootNode7
            drNewDoc("PATH") = "MWRAN"
            drNewDoc("ICON") = 35
            drNewDoc("DESCRIPTION") = My.Resources.MWRANDesc
            drNewDoc("TAG") = "b"
            drNewDoc("ID") = "MWRAN"
            drNewDoc("CHECK OUT") = DBNull.Value
            drNewDoc("DOCTYPE") = "0"
            drNewDoc("THUMBNAIL") = objmain.imglstmain.Images(35)
            drNewDoc("FLAGICON") = -1
            drNewDoc("PREV") = ""
            drNewDoc("NEXT") = ""
            drNewDoc("PAGENO") = ""
            drNewDoc("SEID") = ""
            drNewDoc("OWNERID") = ""

            dtDocs.Rows.Add(drNewDoc)
            Dim drAdded As DataRow = dtDocs.NewRow
            drAdded("NAME") = My.Resources.clsTree_DVRootNode6
            drAdded("PATH") = "MWRAA"
            drAdded("ICON") = 34
            drAdded("DESCRIPTION") = My.Resources.MWRAADesc
            drAdded("TAG") = "b"
            drAdded("ID") = "MWRAA"
            drAdded("CHECK OUT") = DBNull.Value
            drAdded("DOCTYPE") = "0"
            drAdded("THUMBNAIL") = objmain.imglstmain.Images(34)
            drAdded("FLAGICON") = -1
            drAdded("PREV") = ""
            drAdded("NEXT") = ""
            drAdded("PAGENO") = ""
            drAdded("SEID") = ""
            drAdded("OWNERID") = ""

            dtDocs.Rows.Add(drAdded)
            If blnthumbnail Then
                lvexplorer.OptionsBehavior.ScrollVisibility = CType(-1, DevExpress.XtraGrid.Views.Base.ScrollVisibility)
                lvexplorer = gdExplorer.MainView
                objmain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objmain.gvActiveView = gvExplorer
            End If

            ' The column setup below still comes after binding, once the columns from dtDocs exist
            ' in the view.
            gdExplorer.DataSource = dtDocs
            objmain.ActiveTable = dtDocs
            If blnthumbnail = False Then
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("ICON").ColumnEdit = iconCombo
                gvExplorer.Columns("ICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("ICON").VisibleIndex = 0
                gvExplorer.Columns("ICON").OptionsFilter.AllowFilter = True
                gvExplorer.Columns("VERSION").VisibleIndex = -1
                gvExplorer.Columns("TYPE").VisibleIndex = -1
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Disposed on both paths, as in the other Fill methods.
            dtDocs.Dispose()
        End Try
    End Sub
End Class
