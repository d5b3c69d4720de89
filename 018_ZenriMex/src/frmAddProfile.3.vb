' Loads a saved profile's properties into the assigned grid and lets the user move properties over
' from the available grid. ProfPropData_Display reads the assigned rows into the form-level table
' dtProp and binds it. It then loads every property into dsProperty, removes those already
' assigned and lays out both grids, which needs both tables bound first. The add handlers copy
' rows from gvAvailProp into dtProp and delete them from the available view, so a property sits in
' only one grid. Each method catches its own exceptions, writes them to the log and shows them
' only when show_error is set.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.LookAndFeel

Imports DVCommon.doc_Common
Imports DVCommon.ModMain
Imports DVCommon.ProfileClass

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Variables"

#End Region

#Region "GRID SETUP PROCEDURES"
    '************************************************************************************
    'Procedure:		        AssigPropGrid_Setup
    'Description:	        To define assigned property grid
    'Modified on:		    2006-01-19
    '************************************************************************************
    Private Sub AssigPropGrid_Setup()
        ' Columns are looked up by name, so gdAssgProp must already be bound to dtProp. If a
        ' column is missing, that access throws, the rest of the layout is skipped and the error
        ' is only logged.
        Try
            gvAssgProp.Columns("PROPERTY NAME").OptionsColumn.AllowEdit = False
            gvAssgProp.Columns("DATA TYPE").OptionsColumn.AllowEdit = False

            ' A VisibleIndex of -1 hides the column, but its value stays in dtProp and can still
            ' be read with GetRowCellValue.
            gvAssgProp.Columns("PROPERTYID").VisibleIndex = -1
            gvAssgProp.Columns("DESCRIPTION").VisibleIndex = -1
            gvAssgProp.Columns("PROPERTYFLAG").VisibleIndex = -1
            gvAssgProp.Columns("PROPERTY NAME").Caption = My.Resources.Resources.Index
            gvAssgProp.Columns("DATA TYPE").Caption = My.Resources.Resources.Type
            gvAssgProp.Columns("INHERITED").OptionsColumn.AllowEdit = False
            gvAssgProp.Columns("INHERITED").ColumnEdit = chkInherited

            ' Widths are multiplied by objMain.scaleFactor. For example, a factor of 1.5 turns 50
            ' into 75.
            gvAssgProp.Columns("PROPERTY NAME").Width = 50 * objMain.scaleFactor
            gvAssgProp.Columns("DATA TYPE").Width = 35 * objMain.scaleFactor
            gvAssgProp.Columns("REQUIRED FIELD").Width = 33 * objMain.scaleFactor
            gvAssgProp.Columns("INHERITED").Width = 28 * objMain.scaleFactor
            gvAssgProp.Columns("DEPENDSON").Width = 40 * objMain.scaleFactor
            gvAssgProp.Columns("DEFAULT VALUE").Width = 40 * objMain.scaleFactor

            gvAssgProp.Columns("REQUIRED FIELD").Caption = My.Resources.Resources.Field_Required
            gvAssgProp.Columns("REQUIRED FIELD").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            gvAssgProp.Columns("REQUIRED FIELD").OptionsColumn.AllowSort = DefaultBoolean.False

            gvAssgProp.Columns("DEPENDSON").Caption = "Depends On"


            gvAssgProp.Columns("PROPERTY NAME").OptionsColumn.AllowMove = False
            gvAssgProp.Columns("DATA TYPE").OptionsColumn.AllowMove = False


            gvAssgProp.Columns("PROPERTY NAME").OptionsColumn.AllowSort = DefaultBoolean.False
            gvAssgProp.Columns("DATA TYPE").OptionsColumn.AllowSort = DefaultBoolean.False
            gvAssgProp.Columns("DEFAULT VALUE").OptionsColumn.AllowSort = DefaultBoolean.False
            gvAssgProp.Columns("EXTERNALID").VisibleIndex = -1


            ' The DEPENDSON column is shown only when intSaveMode is not 0.
            If intSaveMode = 0 Then
                gvAssgProp.Columns("DEPENDSON").VisibleIndex = -1
            End If

            ' A DBNull REQUIRED FIELD counts as the grayed state, and NullStyle draws that state
            ' as an unchecked box. A new editor is created and registered on every call.
            chkreqfield = New RepositoryItemCheckEdit
            chkreqfield.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            chkreqfield.ValueGrayed = DBNull.Value
            gdAssgProp.RepositoryItems.Add(chkreqfield)

            gdAssgProp.RepositoryItems.Add(lkpDependsOn)
            gvAssgProp.Columns("REQUIRED FIELD").ColumnEdit = chkreqfield
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub


#End Region

#Region "Data Display Procedures"
    '*******************************************************************************************
    'Procedure 		:  	ProfPropData_Display
    'Description 		:  	TO CREATE GRID
    'Modified on		:   2006-01-19
    'Modification history:
    ' Added To Check The Availabel Property Id Was Already Exists In Assigned PropID
    '*******************************************************************************************
    Private Sub ProfPropData_Display()
        Dim dsProf As New DataSet        'Dataset to store profile properties
        ' Single quotes in strProfID are doubled before being placed in the SQL text, so A'B
        ' becomes A''B.
        Try
            'Read the assigned properties data
            dsProf = objDB.cmdDataset("SELECT PROFILE.PROFILEID,PROFILE.PROFILENAME,PROFILE.ISLIVE,PROFILE.PROFILEDESC" &
            ",PROFILEPROPERTIES.PROFILEID,PROFILEPROPERTIES.PROPERTYID,PROFILEPROPERTIES.REQUIREDFIELD,PROFILEPROPERTIES.DEFAULTVALUE,PROPERTIES.PROPERTYID,PROPERTIES.PROPERTYNAME" &
            ",PROPERTIES.PROPERTYDESC,PROPERTIES.DATATYPE, PROPERTIES.INHERITED, PROPERTIES.PROPERTYFLAG FROM PROFILE,PROPERTIES,PROFILEPROPERTIES WHERE" &
            " (PROFILE.PROFILEID='" & Replace(strProfID, "'", "''") & "') AND" &
            " (PROFILEPROPERTIES.PROFILEID='" & Replace(strProfID, "'", "''") & "') AND" &
            " (PROFILEPROPERTIES.PROPERTYID=PROPERTIES.PROPERTYID)" &
            "ORDER BY PROFILEPROPERTIES.SEQUENCE")

            'Fill the Data 
            For Each drProf As DataRow In dsProf.Tables(0).Rows
                ' The query returns one row per assigned property, ordered by SEQUENCE, and
                ' repeats the profile columns on every row. The name, description and ISLIVE are
                ' therefore reassigned on each pass, and the last row's values stay. A profile
                ' with no properties returns no rows and leaves the text boxes as they were.
                txtProfile.Text = drProf("PROFILENAME")
                ' Org_profilename keeps the name as loaded, apart from the editable txtProfile
                ' text.
                Org_profilename = drProf("PROFILENAME").ToString
                If drProf("PROFILEDESC") IsNot DBNull.Value Then
                    txtDescr.Text = drProf("PROFILEDESC")
                Else
                    txtDescr.Text = ""
                End If

                drowProp = dtProp.NewRow
                drowProp("PROPERTYID") = drProf("PROPERTYID")
                drowProp("PROPERTY NAME") = drProf("PROPERTYNAME")
                drowProp("DESCRIPTION") = drProf("PROPERTYDESC")
                drowProp("DATA TYPE") = drProf("DATATYPE")
                blnisliveprofile = drProf("ISLIVE")
                drowProp("REQUIRED FIELD") = drProf("REQUIREDFIELD")

                ' date time setting
                If drProf("DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                    If drProf("DEFAULTVALUE").ToString Is Nothing Or drProf("DEFAULTVALUE").ToString = "" Then

                    Else
                        drowProp("DEFAULT VALUE") = formatdate(drProf("DEFAULTVALUE")).Date

                    End If
                Else
                    ' Defaults for all other types are copied as stored, including DBNull.
                    drowProp("DEFAULT VALUE") = drProf("DEFAULTVALUE")
                End If
                drowProp("INHERITED") = drProf("INHERITED")
                drowProp("PROPERTYFLAG") = drProf("PROPERTYFLAG")
                dtProp.Rows.Add(drowProp)

            Next

            ' The command used by the first query is disposed before the next query runs.
            objDB.sqlcmd.Dispose()

            ' Binding here gives the assigned view the columns that AssigPropGrid_Setup and the
            ' PROPERTYID read below look up by name.
            gdAssgProp.DataSource = dtProp

            'Read the Available properties data
            dsProperty = New DataSet
            objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,INHERITED,PROPERTYFLAG FROM PROPERTIES", dsProperty, "PROPERTIES")

            'Populate Available property Grid
            AvailPropGrid_Setup()

            ' With no assigned rows the upper bound is -1, so the array is empty and the matching
            ' loop below removes nothing.
            Dim PropId(gvAssgProp.RowCount - 1) As String
            'Delete the row from the available gried
            For intLoop = 0 To gvAssgProp.RowCount - 1
                PropId(intLoop) = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns.Item("PROPERTYID"))
            Next intLoop

            ' The available view is walked from the last row handle to the first, so a deletion
            ' cannot shift the handles of rows not yet visited.
            For intLoop = gvAvailProp.RowCount - 1 To 0 Step -1
                For i = 0 To PropId.Length - 1
                    If PropId(i) = gvAvailProp.GetRowCellValue(intLoop, gvAvailProp.Columns.Item("PROPERTYID")) Then
                        gvAvailProp.DeleteRow(intLoop)
                    End If
                Next
            Next intLoop


            'populate second grid
            AssigPropGrid_Setup()
            ' Both views are refreshed after the deletions and the column setup, so the grids show
            ' the final contents.
            gvAvailProp.RefreshData()
            gvAssgProp.RefreshData()

            ' The PROFILEPROPMAPPING rows of this profile are kept in the form-level dtprofMap.
            dtprofMap = objDB.cmdDataTable("SELECT MAPID, PROFILEID, MAPPEDTO, FORMAT, LOCKED, FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID='" & Replace(strProfID, "'", "''") & "'")
            '***** For Getting The Dependencies(External Indexes)**********
            dt_exttable = objDB.cmdDataTable("SELECT ID,PROFILEID,PROPERTYIDS,DEPENDENTON,QUERY,LOOKUP,INDEXTYPE=1, DSNNAME,COLUMN_LIST,INDEXRELATION FROM EXT_PROFILE_DETAIL WHERE PROFILEID= '" & Replace(strProfID, "'", "''") & "' AND INDEXRELATION='1'")
            ' Only dependency rows with INDEXRELATION '1' are loaded, but the match also requires
            ' that column to read back as "True". When no dependency rows exist, EXTERNALID is not
            ' reset at all.
            If dt_exttable.Rows.Count > 0 Then
                ' Each assigned row first gets an empty EXTERNALID. DEPENDSON keeps its old value
                ' when no dependency row matches.
                For l = 0 To dtProp.Rows.Count - 1
                    dtProp.Rows(l)("EXTERNALID") = ""
                    For h = 0 To dt_exttable.Rows.Count - 1
                        ' This matches whole entries of the comma-separated PROPERTYIDS, and the
                        ' first matching dependency row wins because of Exit For.
                        If (("," & dt_exttable.Rows(h)("PROPERTYIDS").ToString & ",").Contains("," & dtProp.Rows(l)("PROPERTYID").ToString & ",") And dt_exttable.Rows(h)("INDEXRELATION").ToString = "True") Then

                            ' Wrapping both sides in commas makes a whole-entry match. For
                            ' example, PROPERTYIDS "3,12" becomes ",3,12,", which contains ",12,"
                            ' but not ",1,".
                            dtProp.Rows(l)("EXTERNALID") = dt_exttable.Rows(h)("ID").ToString
                            dtProp.Rows(l)("DEPENDSON") = dt_exttable.Rows(h)("DEPENDENTON").ToString
                            Exit For
                        End If

                    Next
                Next
            End If

        Catch oExp As Exception
            ' The whole load stops at the first error, so the grids may be left partly filled.
            WriteLog(oExp.ToString)
            If show_error Then
                MsgBox(oExp.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "GRID SETUP PROCEDURES"
    '************************************************************************************
    'Procedure:		        AvailPropGrid_Setup
    'Description:	        To define available property grid
    'Modified on:		    2006-01-19
    '************************************************************************************
    Private Sub AvailPropGrid_Setup()
        Try
            ' The first table of dsProperty is bound. ProfPropData_Display fills it just before
            ' this call. Its column names come straight from the SELECT, such as PROPERTYNAME
            ' without a space, unlike the captions used in dtProp.
            gdAvailProp.DataSource = dsProperty.Tables(0)

            gvAvailProp.Columns("PROPERTYFLAG").VisibleIndex = -1

            gvAvailProp.Columns("PROPERTYID").VisibleIndex = -1

            gvAvailProp.Columns("PROPERTYNAME").Caption = My.Resources.Resources.Index
            gvAvailProp.Columns("PROPERTYDESC").Caption = My.Resources.Resources.clsGrid_Cap_FDesc
            gvAvailProp.Columns("INHERITED").Caption = My.Resources.Resources.Field_inherited

            gvAvailProp.Columns("DATATYPE").Caption = My.Resources.Resources.Type
            gvAvailProp.Columns("INHERITED").ColumnEdit = chkInherited

            gvAvailProp.Columns("PROPERTYNAME").Width = 80 * objMain.scaleFactor
            gvAvailProp.Columns("PROPERTYDESC").Width = 150 * objMain.scaleFactor
            gvAvailProp.Columns("DATATYPE").Width = 50 * objMain.scaleFactor
            gvAvailProp.Columns("INHERITED").Width = 40 * objMain.scaleFactor

            ' Sorting by name makes row handles follow display order. The removal loop in
            ' ProfPropData_Display and AddProperty both read values and delete rows by these same
            ' handles.
            gvAvailProp.Columns("PROPERTYNAME").SortOrder = ColumnSortOrder.Ascending


            gvAvailProp.Columns("PROPERTYNAME").OptionsColumn.AllowMove = False
            gvAvailProp.Columns("PROPERTYDESC").OptionsColumn.AllowMove = False
            gvAvailProp.Columns("DATATYPE").OptionsColumn.AllowMove = False

            gvAvailProp.Columns("PROPERTYNAME").OptionsColumn.AllowSort = DefaultBoolean.True
            gvAvailProp.Columns("PROPERTYDESC").OptionsColumn.AllowSort = DefaultBoolean.False
            gvAvailProp.Columns("DATATYPE").OptionsColumn.AllowSort = DefaultBoolean.False

            ' Focus moves to the first row, and the ascending name sort is applied again
            ' afterwards.
            gvAvailProp.MoveFirst()
            gvAvailProp.Columns("PROPERTYNAME").SortOrder = ColumnSortOrder.Ascending

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub


#End Region

#Region "COMMAND BUTTON CLICK----"
    '*********************************************************************************
    'Procedure		:		    cmdAdd_Click
    'Description	:	        TO ADD PROPERTY TO ASSIGNED PROPERTY LIST
    'Modified on	:	        2006-01-24
    '*********************************************************************************
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            'Add Selected Indexes to the Assigned list
            AddProperty(0)
            EnableDisableBtn()
            gvAvailProp.MoveFirst()
            gvAssgProp.MoveFirst()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    '*******************************************************************************************
    'Procedure 		:  	AddProperty()
    'Description 		:  	TO ADD PROPERTY FROM AVAILABLE GRID TO ADDED GRID
    'Modified on		:   2006-02-01
    '*******************************************************************************************
    Private Sub AddProperty(ByVal intAddMode As Short)

        Try

            'Add Select properties only
            If intAddMode = 0 Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    ' The selected row handles are kept in the form-level intPropSelectRows. The
                    ' same handles are used below both to copy the rows and to delete them.
                    intPropSelectRows = gvAvailProp.GetSelectedRows

                    For intLoop = 0 To gvAvailProp.SelectedRowsCount - 1
                        drowProp = dtProp.NewRow
                        ' Positions 0 to 5 depend on the column order of dtProp. Reordering its
                        ' columns would put these values into the wrong fields.
                        drowProp(0) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "DATATYPE")
                        drowProp("INHERITED") = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "INHERITED")
                        drowProp("PROPERTYFLAG") = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYFLAG")
                        ' A newly assigned property starts as not required, with a single space as
                        ' its default value.
                        drowProp(4) = False
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next intLoop

                    ' AcceptChanges marks the rows added in this branch as unchanged, so they no
                    ' longer show an Added row state. The add-all branch does not do this.
                    dtProp.AcceptChanges()
                    'Delete the row from the available gried
                    Array.Sort(intPropSelectRows)
                    For i As Integer = intPropSelectRows.Length - 1 To 0 Step -1
                        gvAvailProp.DeleteRow(intPropSelectRows(i))
                    Next i
                    gvAvailProp.RefreshData()
                    gvAssgProp.RefreshData()
                End If
            Else
                ' Rows are copied by handles 0 to DataRowCount-1, in the view's current sorted
                ' order.
                If gvAvailProp.DataRowCount > 0 Then
                    For intLoop = 0 To gvAvailProp.DataRowCount - 1
                        drowProp = dtProp.NewRow
                        drowProp("PROPERTYID") = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intLoop, "DATATYPE")
                        drowProp("INHERITED") = gvAvailProp.GetRowCellValue(intLoop, "INHERITED")
                        drowProp("PROPERTYFLAG") = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYFLAG")
                        drowProp(4) = False
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next intLoop
                    ' RowCount is read once when the loop starts. Handle 0 is deleted that many
                    ' times, because each deletion moves the next row up to handle 0, which
                    ' empties the view.
                    For intLoop = 0 To gvAvailProp.RowCount - 1
                        gvAvailProp.DeleteRow(0)
                    Next intLoop
                End If
                ' Both views are refreshed and focus is reset even when the available grid was
                ' already empty.
                gvAvailProp.RefreshData()
                gvAssgProp.RefreshData()
                gvAssgProp.MoveFirst()
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try

    End Sub

    '*********************************************************************************
    'Procedure		:		    cmdCancel_Click
    'Description	:	        TO CLOSE THE WIZARD
    'Modified on	:	        2006-01-24
    '*********************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Closing the form ends the wizard without saving the property lists.
            Me.Close()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    '*********************************************************************************
    'Procedure		:	    cmdAddAll_Click  
    'Description	:		TO ADD ALL PROPERTIES TO ASSIGNED PROPERTY LIST
    'Modified on	:	    2006-01-23
    '*********************************************************************************
    Private Sub cmdAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            ' Mode 1 moves every available property into the assigned list.
            AddProperty(1)
            EnableDisableBtn()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try

    End Sub
    '**********************************************************************************
    'Procedure		:	    cmdRemove_Click  
    'Description	:		TO REMOVE PROPERTY FROM ASSIGNED PROPERTY LIST
    'Modified on	:	    2006-01-23
    '***********************************************************************************
    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            ' After the removal, both grids are focused on their first rows before the button
            ' states are updated.
            RemoveProperty(0)
            gvAssgProp.MoveFirst()
            gvAvailProp.MoveFirst()
            EnableDisableBtn()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try

    End Sub
#End Region

End Class
