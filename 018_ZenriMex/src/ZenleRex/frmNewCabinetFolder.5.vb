' Drives the folder column-settings panel, which uses three grids: properties still available,
' columns assigned to the folder, and built-in file attributes not yet assigned. When the settings
' choice changes, the grids are either rebuilt as an editable template (all properties available,
' the eight built-in attributes assigned) or filled from the FOLDERSETTING rows saved for the
' folder in StrParentId and the user in strUserId, then locked. AddDefCol runs only on the
' saved-settings path. It splits the built-in attribute ids between the assigned and default
' tables, so it needs both tables already created. The grid click handlers record in blnDC and
' blnDP which of two grids was clicked last.
Imports ZenriMex
Imports dvBrowser
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports comet


Imports System.Text.RegularExpressions.Regex
Imports System.Net.IPAddress
Imports System.Net.IPEndPoint
Imports System.Net.Sockets
Imports System.ComponentModel


Namespace Global.ZenleRex
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Property Template Settings "

    ''' <summary>
    ''' Rebuilds all three grids when the settings option changes. Selected index 1 gives an
    ''' editable template; any other index shows the saved settings read-only and sets blnCCSet to
    ''' record whether non-TH settings exist for this folder and user.
    ''' </summary>
    Private Sub grpColoumnSetting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpColoumnSetting.SelectedIndexChanged
        Try
            ' Index 1 starts from a clean template and ignores anything stored in FOLDERSETTING.
            If grpColoumnSetting.SelectedIndex = 1 Then


                gvAvailProp.Columns.Clear()
                ' Lists every property as available; none is excluded here because the assigned
                ' side starts with only the built-in attributes.
                dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as ""Other File Properties"" FROM PROPERTIES ORDER BY PROPERTYNAME")
                ' Adds an empty OrderID column so this table matches the three-column shape of the
                ' other two tables.
                dsAvailProp.Tables(0).Columns.Add("OrderID")
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500


                ' The assigned and default datasets are emptied before new DefCol tables are
                ' added, so neither ever holds two tables with the same name.
                gvAssgProp.Columns.Clear()
                gvDefCol.Columns.Clear()
                dsAssgProp.Tables.Clear()
                dsDefProp.Tables.Clear()
                ' Every DefCol table has the same layout: propertyid, a display name and a Double
                ' OrderID. Column positions 0 to 2 are relied on by the grid setup and by
                ' AddDefCol.
                Dim dtDefCol As New DataTable
                dtDefCol.TableName = "DefCol"
                dtDefCol.Columns.Add("propertyid")
                dtDefCol.Columns.Add("File Attributes")
                dtDefCol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                dsAssgProp.Tables.Add(dtDefCol)
                dtDefCol.Clear()

                ' A separate table instance is needed for dsDefProp, because a DataTable can
                ' belong to only one DataSet.
                dtDefCol = New DataTable
                dtDefCol.TableName = "DefCol"
                dtDefCol.Columns.Add("propertyid")
                dtDefCol.Columns.Add("File Attributes")
                dtDefCol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                dsDefProp.Tables.Add(dtDefCol)

                ' In template mode the default grid stays empty, because all eight built-in
                ' attributes go to the assigned side.
                gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
                gvDefCol.Columns(2).Visible = False

                ' i = 0 matches no Case, so exactly eight rows are added: DC0001 "Description"
                ' with OrderID 1 through DC0008 "Accessed Date" with OrderID 8.
                For i As Integer = 0 To 8
                    Select Case (i)
                        Case 1
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0001"
                            drNew(1) = "Description"
                            drNew(2) = 1
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)

                        Case 2
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0002"
                            drNew(1) = "Size"
                            drNew(2) = 2
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 3
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0003"
                            drNew(1) = "Version"
                            drNew(2) = 3
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 4
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0004"
                            drNew(1) = "Out By"
                            drNew(2) = 4
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 5
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0005"
                            drNew(1) = "Pages"
                            drNew(2) = 5
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 6
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0006"
                            drNew(1) = "Modified Date"
                            drNew(2) = 6
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 7
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0007"
                            drNew(1) = "Created Date"
                            drNew(2) = 7
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        Case 8
                            Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                            drNew(0) = "DC0008"
                            drNew(1) = "Accessed Date"
                            drNew(2) = 8
                            dsAssgProp.Tables("DefCol").Rows.Add(drNew)

                    End Select
                Next
                ' The grid is bound only after the rows are added; the id and order columns are
                ' then hidden and only the name is shown.
                gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False

                ' Template mode is the only state in which the grids and the add, remove, up and
                ' down buttons are usable.
                gdAssgProp.Enabled = True
                gdAvailProp.Enabled = True
                gdDefCol.Enabled = True

                gvAssgProp.Appearance.Row.ForeColor = Color.Black
                gvAvailProp.Appearance.Row.ForeColor = Color.Black
                gvDefCol.Appearance.Row.ForeColor = Color.Black

                cmdAddProperty.Enabled = True
                cmdRemoveProperty.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            Else

                ' Expects dsDefProp to already hold a table. If it holds none, this throws, and
                ' the catch below logs the error and leaves the rest of the rebuild undone.
                dsDefProp.Tables(0).Clear()
                gvAvailProp.Columns.Clear()
                ' Reads the user's saved columns for this folder, in stored order, only to find
                ' which property ids to exclude from the available list.
                dsAvailProp = objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""Selected Fields"",Foldersetting.OrderId from  " & _
                                               "foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid" & _
                                               " ='" & Replace(StrParentId, "'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID")

                Dim menuname As String = ""

                ' Builds one exclusion clause from the saved ids. For example, ids P1 and P2 give
                ' "Properties.PropertyId <> 'P1' AND Properties.PropertyId <> 'P2'". Single quotes
                ' are doubled so an id can't end the SQL literal.
                For i As Integer = 0 To dsAvailProp.Tables(0).Rows.Count - 1
                    Dim str As String
                    If menuname.ToString().Trim() <> "" Then
                        str = Trim(menuname) & " AND Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(i)("propertyid").ToString, "'", "''") & "'"
                    Else
                        str = "Properties.PropertyId <> '" & Replace(dsAvailProp.Tables(0).Rows(i)("propertyid").ToString, "'", "''") & "'"
                    End If

                    menuname = str

                Next
                ' With no saved settings the clause stays empty, so no WHERE is added and every
                ' property is listed.
                If menuname = "" Then

                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties ORDER BY PROPERTYNAME")
                Else

                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties where " & menuname & " ORDER BY PROPERTYNAME")
                End If

                ' The OrderID column is added as the third column, so index 2 refers to it in the
                ' sort applied further down.
                dsAvailProp.Tables(0).Columns.Add("OrderID", System.Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500

                ' Tables was just cleared, so this condition always holds and a fresh empty DefCol
                ' table is always created.
                dsDefProp.Tables.Clear()

                If dsDefProp.Tables.Count = 0 Then
                    Dim dtDefCol As System.Data.DataTable = New DataTable
                    dtDefCol = New DataTable
                    dtDefCol.TableName = "DefCol"
                    dtDefCol.Columns.Add("propertyid")
                    dtDefCol.Columns.Add("File Attributes")
                    dtDefCol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(dtDefCol)
                End If

                ' The assigned table is recreated in the same way, so the load below starts from
                ' an empty DefCol table.
                dsAssgProp.Tables.Clear()

                If dsAssgProp.Tables.Count = 0 Then
                    Dim dtDefCol As System.Data.DataTable = New DataTable
                    dtDefCol.TableName = "DefCol"
                    dtDefCol.Columns.Add("propertyid")
                    dtDefCol.Columns.Add("File Attributes")
                    dtDefCol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                    dsAssgProp.Tables.Add(dtDefCol)
                End If

                ' Columns are hidden only if the assigned view still has columns from an earlier
                ' binding; indexing an empty column collection would throw.
                If gvAssgProp.Columns.Count > 0 Then
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(2).Visible = False
                End If


                ' Counts saved settings whose PROPERTYID does not start with "TH". Any such row
                ' means the user has stored a layout to display.
                If objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting where " & _
                               " foldersetting.folderid ='" & Replace(StrParentId, "'", "''") & "' and" & _
                              " foldersetting.USERID ='" & strUserId.Trim.Replace("'", "''") & "' and " & _
                              " (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'TH'", False) > 0 Then

                    ' Must run after both DefCol tables exist. It adds the saved built-in
                    ' attributes to the assigned table and the missing ones to the default table.
                    AddDefCol()

                    ' Passes the assigned dataset and the "DefCol" table name to load the saved
                    ' columns joined to their property names, in stored order. The step below
                    ' sorts by the third column, OrderID.
                    objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""File Attributes"",Foldersetting.OrderId from  " & _
                                     "foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid" & _
                                     " ='" & Replace(StrParentId, "'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID", dsAssgProp, "DefCol")
                    ' Sorts by the third column, OrderID, so rows added by AddDefCol and rows from
                    ' this query are merged into one ordering.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim dtAssgProp As System.Data.DataTable = New DataTable
                    ' The sorted view is copied into a new table that replaces the old one. The
                    ' bound table then holds rows physically in OrderID order, not just a sorted
                    ' view over them.
                    dtAssgProp = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dtAssgProp)

                    gdAssgProp.DataSource = dsAssgProp.Tables(0)

                    ' The sort applies only to the available table's DefaultView; its third column
                    ' is the OrderID added earlier.
                    dsAvailProp.Tables(0).DefaultView.Sort = dsAvailProp.Tables(0).Columns(2).ColumnName

                    ' Records that this folder has saved column settings.
                    blnCCSet = True

                Else
                    ' With no saved layout, the read-only view shows the same defaults as the
                    ' template: an empty default grid and the eight built-in attributes assigned.
                    dsDefProp.Tables.Clear()

                    Dim dtDefCol As New DataTable
                    dtDefCol.TableName = "DefCol"
                    dtDefCol.Columns.Add("propertyid")
                    dtDefCol.Columns.Add("File Attributes")
                    dtDefCol.Columns.Add("OrderID", System.Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(dtDefCol)

                    gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                    gvDefCol.Columns(0).Visible = False
                    gvDefCol.Columns(1).Width = 500
                    gvDefCol.Columns(2).Visible = False


                    ' Same as the template loop: i = 0 adds nothing, and i = 1 to 8 add DC0001 to
                    ' DC0008 with OrderID equal to i.
                    For i As Integer = 0 To 8
                        Select Case (i)
                            Case 1
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0001"
                                drNew(1) = "Description"
                                drNew(2) = 1
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)

                            Case 2
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0002"
                                drNew(1) = "Size"
                                drNew(2) = 2
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 3
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0003"
                                drNew(1) = "Version"
                                drNew(2) = 3
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 4
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0004"
                                drNew(1) = "Out By"
                                drNew(2) = 4
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 5
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0005"
                                drNew(1) = "Pages"
                                drNew(2) = 5
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 6
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0006"
                                drNew(1) = "Modified Date"
                                drNew(2) = 6
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 7
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0007"
                                drNew(1) = "Created Date"
                                drNew(2) = 7
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                            Case 8
                                Dim drNew As DataRow = dsAssgProp.Tables("DefCol").NewRow
                                drNew(0) = "DC0008"
                                drNew(1) = "Accessed Date"
                                drNew(2) = 8
                                dsAssgProp.Tables("DefCol").Rows.Add(drNew)
                        End Select
                    Next
                    gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False

                    ' Records that no saved column settings exist for this folder and user.
                    blnCCSet = False
                End If

                ' Any option other than index 1 is view-only, so the grids and buttons are
                ' disabled and the rows are greyed.
                gdAssgProp.Enabled = False
                gdAvailProp.Enabled = False
                gdDefCol.Enabled = False
                cmdAddProperty.Enabled = False
                cmdRemoveProperty.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False

                gvAssgProp.Appearance.Row.ForeColor = Color.LightGray
                gvAvailProp.Appearance.Row.ForeColor = Color.LightGray
                gvDefCol.Appearance.Row.ForeColor = Color.LightGray
            End If
        Catch ex As Exception
            ' Errors are always logged; the full exception text is shown to the user only when
            ' Show_Error is True.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        Finally
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Loads the user's saved built-in attributes for the folder into the assigned table
    ''' (dsAssgProp.Tables(0)) with their stored OrderID. It then puts every one of DC0001 to DC0008
    ''' that was not loaded into dsDefProp's DefCol table, with OrderID left empty. Both tables must
    ''' exist before the call. For example, saved rows DC0002 (order 1), DC0005 (order 2) and PR0003
    ''' give assigned Size(1) and Pages(2), and the six other attributes become defaults.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim dtAvailable As DataTable
            Dim dr As DataRow = Nothing
            Dim blnPropertySearch As Boolean
            Dim iProp As Short

            dtAvailable = New DataTable

            ' Rows whose PROPERTYID starts with "PR" are left out of this query; those are loaded
            ' by the caller's join query instead. fbReader is a shared field, so the Finally block
            ' closes it on both success and error.
            fbReader = objDB.cmdExecuteReader("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID " &
                                             " FROM FOLDERSETTING " &
                                             "WHERE FOLDERSETTING.FOLDERID ='" & Replace(StrParentId, "'", "''") & "' and FOLDERSETTING.USERID " &
                                             "='" & strUserId.Trim.Replace("'", "''") & "' AND   (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <> 'PR' ORDER BY FOLDERSETTING.ORDERID ")

            ' Only the eight DC ids are mapped, each to a fixed display name. Any other id leaves
            ' dr as Nothing and is skipped.
            While fbReader.Read
                Select Case fbReader("propertyid")
                    Case "DC0001"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Description"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0002"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Size"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0003"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Version"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0004"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Out By"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0005"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Pages"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0006"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Modified Date"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0007"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Created Date"
                        dr(2) = fbReader("ORDERID")
                    Case "DC0008"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = fbReader("PROPERTYID")
                        dr(1) = "Accessed Date"
                        dr(2) = fbReader("ORDERID")
                End Select
                ' dr is reset to Nothing after each row, so a row that matches no Case cannot add
                ' the previous row a second time.
                If Not dr Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(dr)
                End If

                dr = Nothing
            End While

            ' For each built-in id, a linear search of the assigned table sets blnPropertySearch
            ' when the id is already present.
            For iProp = 1 To 8
                blnPropertySearch = False
                Select Case iProp
                    Case 1
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0001" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0002" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0003" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0004" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0005" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0006" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0007" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For iRowCount As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(iRowCount)("propertyid").ToString = "DC0008" Then
                                blnPropertySearch = True
                                Exit For
                            End If
                        Next
                End Select

                ' An attribute missing from the assigned table is added to the default table.
                ' Together the two tables hold each of the eight ids exactly once, provided the
                ' saved settings have no duplicates.
                If blnPropertySearch = False Then
                    Select Case iProp
                        Case 1
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0001"
                            dr(1) = "Description"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 2
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0002"
                            dr(1) = "Size"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 3
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0003"
                            dr(1) = "Version"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 4
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0004"
                            dr(1) = "Out By"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 5
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0005"
                            dr(1) = "Pages"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 6
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0006"
                            dr(1) = "Modified Date"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 7
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0007"
                            dr(1) = "Created Date"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                        Case 8
                            dr = dsDefProp.Tables("DefCol").NewRow
                            dr(0) = "DC0008"
                            dr(1) = "Accessed Date"
                            dsDefProp.Tables("DefCol").Rows.Add(dr)
                    End Select
                End If
            Next
            ' The default grid is rebound here because its table was filled after the caller's
            ' last binding.
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            gvDefCol.Columns(0).Visible = False
            gvDefCol.Columns(1).Width = 500
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        Finally
            ' The reader is closed whether or not the load failed, so the connection is not left
            ' with an open reader.
            If Not fbReader Is Nothing Then
                fbReader.Close()
            End If
        End Try
    End Sub
#Region "Property Template Settings"

    ''' <summary>
    ''' Marks the default-attributes grid as the last one clicked. The two flags are always set to
    ''' opposite values, so only one grid is marked at a time.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Marks the available-properties grid as the last one clicked, clearing the default-grid flag.
    ''' </summary>
    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub
#End Region

End Class
End Namespace
