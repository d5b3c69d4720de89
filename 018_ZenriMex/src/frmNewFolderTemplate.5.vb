' Runs the folder-template editor's data side on a DevExpress form. It builds an in-memory DataSet
' in which FOLDERTEMPLATE is the parent table, keyed on FOLTEMPLATEID, with profile, security,
' audit and column-setting tables cascading from it. In edit mode it loads each node's own
' settings from the database, and it adds new tree nodes with "TDN" ids taken from the shared
' intID counter. It also dispatches saves per settings tab. The tables must be created
' parent-first and FOLDERTEMPLATE rows must exist before child rows are loaded. Most methods catch
' their own exceptions, log them through ModMain.WriteLog and show them only when show_error is
' True.
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports DVCommon


Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SetAllDatainEditMode"
    ''' <summary>
    ''' For each FOLDERTEMPLATE row, loads the node's own profile, security and audit rows only when
    ''' it does not inherit them from its parent, and always loads its column settings. The SQL
    ''' aliases match the column names created by the Generate*Tab methods, so FOLDERTEMPLATE must
    ''' already be filled.
    ''' </summary>
    Private Sub SetAllDatainEditMode()
        Try
            ' With no folder rows there is nothing to look up and no query runs.
            If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Count > 0 Then
                Dim i As Integer

                For i = 0 To dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Count - 1
                    ' A True flag means the node takes its profile from its parent, so it has no
                    ' profile rows of its own to fetch.
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("APPLYPARENTPROFILE") = False Then
                        ' Doubling single quotes keeps an id containing an apostrophe, such as
                        ' O'B, inside the SQL literal as 'O''B'.
                        objDB.cmdDataset("SELECT FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FOLTEMPLATEID,PROFTEMPID,PROFILETEMPLATE.PROFILEID,DEFAULTPROFILE" & _
                                          " FROM FOLDERTEMPLATESTRUCTURE,PROFILETEMPLATE" & _
                                          " WHERE FOLDERTEMPLATESTRUCTURE.PROFILEID = PROFILETEMPLATE.PROFTEMPID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLTEMPLATEID").ToString().Replace("'", "''") & "'", dsFolderTemplate, "PROFILETEMPLATE")
                    End If
                    ' Security rows are fetched the same way, with FILEFOLDERID aliased to
                    ' FOLDERFILEID to match the SECURITYTABLE foreign-key column.
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("APPLYPARENTSECURITY") = False Then
                        objDB.cmdDataset("SELECT FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FOLDERFILEID,FOLDERTEMPLATESTRUCTURE.SECURITYID AS SECURITYID,USERID AS USERID,URIGHTS AS URIGHTS" & _
                                         " FROM FOLDERTEMPLATESTRUCTURE,SECURITYTEMPLATE" & _
                                         " WHERE FOLDERTEMPLATESTRUCTURE.SECURITYID = SECURITYTEMPLATE.SECURITYID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLTEMPLATEID").ToString().Replace("'", "''") & "'", dsFolderTemplate, "SECURITYTABLE")
                    End If
                    ' Audit rows are fetched the same way, and AUDITID is aliased to AUDITTEMPID
                    ' to match the AUDITTABLE column.
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("APPLYPARENTAUDIT") = False Then
                        objDB.cmdDataset("SELECT FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FOLDERFILEID,FOLDERTEMPLATESTRUCTURE.AUDITID AS AUDITTEMPID,AUDITFLG" & _
                                        "  FROM FOLDERTEMPLATESTRUCTURE,AUDITTEMPLATE" & _
                                        " WHERE FOLDERTEMPLATESTRUCTURE.AUDITID = AUDITTEMPLATE.AUDITTEMPID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLTEMPLATEID").ToString().Replace("'", "''") & "'", dsFolderTemplate, "AUDITTABLE")
                    End If
                    ' The CASE gives each fixed property id a localized caption, for example
                    ' 'DC0003' becomes the Grid_Cap_Version text. Any other id falls back to
                    ' PROPERTYNAME. The LEFT OUTER JOIN keeps setting rows that have no PROPERTIES
                    ' match; those still get a caption when their id is one of the fixed codes and
                    ' get NULL otherwise.
                    Dim strColumnSelect As String = "SELECT F.FOLDERID AS FOLTEMPLATEID,F.PROPERTYID AS PROPERTYID ,F.ORDERID AS ORDERID,F.USERID, " & _
                                              "CASE F.PROPERTYID WHEN 'DC0001' THEN '" & My.Resources.clsGrid_Cap_FDesc & "'" & _
                                              "WHEN 'DC0002' THEN '" & My.Resources.clsGrid_Cap_DisplaySize & "'" & _
                                              "WHEN 'DC0003' THEN '" & My.Resources.Grid_Cap_Version & "'" & _
                                              "WHEN 'DC0004' THEN '" & My.Resources.clsGrid_Cap_OutBy & "'" & _
                                              "WHEN 'DC0005' THEN '" & My.Resources.clsGrid_Cap_PageCount & "'" & _
                                              "WHEN 'DC0006' THEN '" & My.Resources.clsGrid_Cap_ModifiedDt & "'" & _
                                              "WHEN 'DC0007' THEN '" & My.Resources.clsGrid_Cap_CreatedDt & "'" & _
                                              "WHEN 'DC0008' THEN '" & My.Resources.clsGrid_Cap_AccessedDt & "'" & _
                                              "WHEN 'DC0010' THEN '" & My.Resources.clsGrid_Cap_DocID & "'" & _
                                              "ELSE P.PROPERTYNAME END '" & My.Resources.FileAttrib & "'" & _
                                              "FROM FOLDERTEMPLATESETTING F LEFT OUTER JOIN PROPERTIES P ON P.PROPERTYID =F.PROPERTYID" & _
                                               " WHERE F.FOLDERID = '" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLTEMPLATEID").ToString().Replace("'", "''") & "' "

                    ' Column settings are loaded for every node, whatever its inheritance flags.
                    objDB.cmdDataset(strColumnSelect, dsFolderTemplate, "CUSTOMISETABLE")
                Next
            End If
        Catch ex As Exception
            ' An exception here stops the loop, so rows after the failing one get no settings
            ' loaded.
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Get Child Node"
    ''' <summary>
    ''' Walks every descendant of the given node collection depth-first, recursing into each child's
    ''' Nodes after handling the child itself.
    ''' </summary>
    Private Sub GetChildNode(ByRef currentNode As DevExpress.XtraTreeList.Nodes.TreeListNodes)
        Try
            Dim itm As TreeListNode
            Dim intIconIDX As Integer
            Dim i As Integer

            For i = 0 To currentNode.Count - 1
                itm = currentNode.Item(i)
                ' Ids starting with "TD" skip the lookup. For other nodes the icon index comes
                ' from the extension of FOLDERNAME, e.g. "report.pdf" gives ".pdf" and "Invoices"
                ' gives "".
                If itm.Item("FOLTEMPLATEID").ToString().StartsWith("TD") Then
                Else
                    intIconIDX = MainModule.GetIconIDX(Path.GetExtension(itm.Item("FOLDERNAME")))
                End If
                GetChildNode(itm.Nodes)
            Next


        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Apply Default Setting"
    ''' <summary>
    ''' Puts the settings panels back to their default state: the AUM1 icon, first option selected
    ''' on the profile, security and audit radio groups, an empty profile grid and no "all" check.
    ''' It then refills the profile lookup and the column chooser.
    ''' </summary>
    Private Sub ApplyDefaultSeting()
        Try
            ' IndexOf returns -1 if "AUM1" is missing from IconArrayMain, and then the Images
            ' indexer throws and this Catch handles it.
            PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
            ' The folder picture keeps the fixed value 1 as its tag, while the general picture
            ' stores the looked-up index of AUM1.
            PictIconFolder.Tag = 1

            PictIconGen.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
            PictIconGen.Tag = IconArrayMain.IndexOf("AUM1")

            rdoProfileOption.Visible = True
            rdoProfileOption.SelectedIndex = 0
            gdProfile.Enabled = False
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            ' The profile table is recreated before ProfileData fills it, and no folder id is
            ' passed.
            CreateProfileTable()
            ProfileData(False, Nothing)

            rdoSecurityOption.Enabled = True
            ' The security table must exist before FillGridRight loads the rights grid.
            CreateTableSecurity()
            FillGridRight(Nothing)
            rdoSecurityOption.SelectedIndex = 0

            rdoAuditOption.Enabled = True
            rdoAuditOption.SelectedIndex = 0

            chkAll.Checked = False

            FillProfileLookup()
            Coloumnchooser()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region


#Region "Add New Folder"
    ''' <summary>
    ''' Adds a child under the focused node and opens its name cell for typing. It serves both the
    ''' root button and the popup menu item.
    ''' </summary>
    Private Sub btnRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoot.Click, popupAddFolder.ItemClick
        Try
            ' VB's And binds tighter than Or, so this reads (Add mode and focused node has an
            ' empty FILEPATH) or (Edit mode and focused id starts with "TD"). Neither operator
            ' short-circuits, so both sides read FocusedNode; if no node is focused, the resulting
            ' exception goes to the Catch.
            If strFormMode = "Add" And trvFolder.FocusedNode.Item("FILEPATH").ToString = "" Or strFormMode = "Edit" And trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString.StartsWith("TD") Then
                AddNewFolderOrFile()
                SetProfile()
                trvFolder.Focus()
                trvFolder.FocusedColumn = trvFolder.Columns("FOLDERNAME")
                trvFolder.OptionsBehavior.Editable = True
                ' Only column 0 stays editable, so the user can type the new node's name but not
                ' change column 1.
                trvFolder.Columns(1).OptionsColumn.AllowEdit = False
                trvFolder.Columns(0).OptionsColumn.AllowEdit = True
                trvFolder.OptionsSelection.InvertSelection = True
                ' Queues an Enter keystroke to the tree, which now has focus, so editing of the
                ' new node's FOLDERNAME cell can start without a click.
                SendKeys.Send("{ENTER}")
            End If

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Add Default Tree Node"
    ''' <summary>
    ''' Creates the root node row and binds the tree to FOLDERTEMPLATE. KeyFieldName and
    ''' ParentFieldName turn the FOLTEMPLATEID/FOLPARENTID pairs into the hierarchy, and ICON
    ''' supplies each node's image.
    ''' </summary>
    Private Sub AddDefaultTreeNode()
        Try
            Dim drowNew As DataRow
            drowNew = dsFolderTemplate.Tables("FOLDERTEMPLATE").NewRow()
            ' intID is shared with AddNewFolderOrFile, so each call yields the next id; a counter
            ' at 0 gives "TDN1", the next node "TDN2".
            intID = intID + 1
            drowNew("ACTUALICON") = 1
            drowNew("ICON") = IconArrayMain.IndexOf("AUM1")
            ' Generated ids begin with "TD", which is the prefix btnRoot_Click tests for in Edit
            ' mode. strFolderID is set to the same value.
            drowNew("FOLTEMPLATEID") = "TDN" & intID
            strFolderID = "TDN" & intID
            drowNew("FOLDERNAME") = ""
            ' A DBNull parent makes this row a top-level node in the bound tree.
            drowNew("FOLPARENTID") = DBNull.Value
            drowNew("FILEPATH") = ""
            drowNew("APPLYCHANGE") = True
            drowNew("APPLYPARENTPROFILE") = True
            drowNew("APPLYPARENTSECURITY") = True
            drowNew("APPLYPARENTAUDIT") = True
            drowNew("RESTRICTIONICONID") = IconArrayMain.IndexOf("AUM1")
            dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Add(drowNew)
            trvFolder.DataSource = dsFolderTemplate.Tables("FOLDERTEMPLATE")
            trvFolder.KeyFieldName = "FOLTEMPLATEID"
            trvFolder.ParentFieldName = "FOLPARENTID"
            trvFolder.ImageIndexFieldName = "ICON"
            ' PopulateColumns creates one tree column per table column, so every field other than
            ' FOLDERNAME is hidden afterwards.
            trvFolder.PopulateColumns()
            trvFolder.Columns("FOLDERNAME").Visible = True
            trvFolder.Columns("FOLDERNAME").OptionsColumn.AllowMove = False
            trvFolder.Columns("FILEPATH").Visible = False
            trvFolder.Columns("SUBFOLDER").Visible = False
            trvFolder.Columns("APPLYCHANGE").Visible = False
            trvFolder.Columns("APPLYPARENTPROFILE").Visible = False
            trvFolder.Columns("APPLYPARENTSECURITY").Visible = False
            trvFolder.Columns("APPLYPARENTAUDIT").Visible = False
            trvFolder.Columns("FOLDERDESC").Visible = False
            trvFolder.Columns("RESTRICTIONID").Visible = False
            trvFolder.Columns("RESTRICTIONICONID").Visible = False
            trvFolder.Columns("NOTES").Visible = False
            trvFolder.Columns("ACTUALICON").Visible = False

            ' Column widths are fitted only to the columns left visible, which here is FOLDERNAME.
            trvFolder.BestFitVisibleOnly = True
            trvFolder.BestFitColumns()

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Add FolderTempalte Node"
    ''' <summary>
    ''' Adds a blank child row under the focused node, focuses it and copies the parent's custom
    ''' column settings when the parent has any. It uses the same "TDN" + intID numbering as
    ''' AddDefaultTreeNode.
    ''' </summary>
    Private Sub AddNewFolderOrFile()
        Try
            Dim drowNew As DataRow
            drowNew = dsFolderTemplate.Tables("FOLDERTEMPLATE").NewRow()
            intID = intID + 1
            drowNew("ACTUALICON") = 1
            drowNew("ICON") = IconArrayMain.IndexOf("AUM1")
            drowNew("FOLTEMPLATEID") = "TDN" & intID
            drowNew("FOLDERNAME") = ""
            ' The new row's parent is the focused node's id, or DBNull when nothing is focused,
            ' which makes the row top-level.
            If trvFolder.FocusedNode Is Nothing Then
                drowNew("FOLPARENTID") = DBNull.Value
            Else
                drowNew("FOLPARENTID") = trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString
            End If
            drowNew("FILEPATH") = ""
            drowNew("SUBFOLDER") = False
            drowNew("APPLYCHANGE") = True
            drowNew("APPLYPARENTPROFILE") = True
            drowNew("APPLYPARENTSECURITY") = True
            drowNew("APPLYPARENTAUDIT") = True
            drowNew("RESTRICTIONICONID") = 1
            ' FOLTEMPLATEID is the primary key, so a repeated "TDN" id would raise
            ' ConstraintException here.
            dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Add(drowNew)
            trvFolder.FocusedNode.Expanded = True

            trvFolder.BestFitVisibleOnly = True
            trvFolder.BestFitColumns()
            ' The new row is taken to be the last child of the expanded parent, so focus moves to
            ' it. After this, FocusedNode refers to the new node, not the parent.
            trvFolder.SetFocusedNode(trvFolder.FocusedNode.Nodes.LastNode)
            ' Looks up the parent's column settings, e.g. parent "TDN3" selects CUSTOMISETABLE
            ' rows with FOLTEMPLATEID 'TDN3'. A DBNull parent turns into '' here.
            Dim dataRowsres() As DataRow = dsFolderTemplate.Tables("CUSTOMISETABLE").Select("FOLTEMPLATEID ='" & drowNew("FOLPARENTID").ToString() & "'")
            If dataRowsres.Count > 0 Then
                ' The first argument is now the new node's id because focus moved to it above.
                InheritCustomColumns(trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString, drowNew("FOLPARENTID").ToString())
            End If
            trvFolder.OptionsBehavior.Editable = True

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "InheritCustomColumns"
    ''' <summary>
    ''' Removes any column-setting rows already held for currentID, then passes ParentID to
    ''' SetColoumnChooser.
    ''' </summary>
    Public Sub InheritCustomColumns(currentID As String, ParentID As String)
        ' The id is placed into the filter unescaped, so a quote in currentID would break the
        ' Select expression.
        Dim dataRows() As DataRow = dsFolderTemplate.Tables("CUSTOMISETABLE").Select("FOLTEMPLATEID ='" & currentID & "'")
        If dataRows.Count > 0 Then
            ' Delete marks rows that came from the database as deleted and removes rows added
            ' since the last AcceptChanges. Walking the Select result backwards works on the
            ' snapshot array either way.
            For i As Int32 = dataRows.Count - 1 To 0 Step -1
                dataRows(i).Delete()
            Next
        End If
        ' This runs even when nothing was deleted.
        SetColoumnChooser(ParentID)
    End Sub
#End Region

#Region "Folder Template Table"
    ''' <summary>
    ''' Builds FOLDERTEMPLATE, the parent table of the tree, plus DELETEDRECORD, which has the same
    ''' first seven columns. FOLDERTEMPLATE must exist before the other Generate*Tab methods,
    ''' because their foreign keys reference its FOLTEMPLATEID column.
    ''' </summary>
    Private Sub GenerateFolTemplateTab()
        Try
            Dim tableProfile As DataTable = New DataTable()
            tableProfile.TableName = "FOLDERTEMPLATE"
            tableProfile.Columns.Add("ICON", Type.GetType("System.Object"))
            tableProfile.Columns.Add("FOLTEMPLATEID")
            tableProfile.Columns.Add("FOLDERNAME")
            tableProfile.Columns.Add("FOLPARENTID")
            tableProfile.Columns.Add("FILEPATH")
            ' Columns added without a type are String, so assigning True to SUBFOLDER or
            ' APPLYCHANGE stores the text "True". The three APPLYPARENT* columns are real
            ' Booleans.
            tableProfile.Columns.Add("SUBFOLDER")
            tableProfile.Columns.Add("APPLYCHANGE")
            tableProfile.Columns.Add("APPLYPARENTPROFILE", Type.GetType("System.Boolean"))
            tableProfile.Columns.Add("APPLYPARENTSECURITY", Type.GetType("System.Boolean"))
            tableProfile.Columns.Add("APPLYPARENTAUDIT", Type.GetType("System.Boolean"))
            tableProfile.Columns.Add("FOLDERDESC", Type.GetType("System.String"))
            tableProfile.Columns.Add("RESTRICTIONID", Type.GetType("System.String"))
            tableProfile.Columns.Add("RESTRICTIONICONID", Type.GetType("System.Object"))
            tableProfile.Columns.Add("NOTES", Type.GetType("System.Object"))
            tableProfile.Columns.Add("ACTUALICON", Type.GetType("System.Object"))
            ' Setting FOLTEMPLATEID as the key makes ids unique and lets the foreign-key
            ' constraints below point at it.
            Dim primaryKeyColumn(1) As DataColumn
            primaryKeyColumn(0) = tableProfile.Columns("FOLTEMPLATEID")
            tableProfile.PrimaryKey = primaryKeyColumn
            dsFolderTemplate.Tables.Add(tableProfile)

            Dim DeleterecoleTable As DataTable = New DataTable()
            DeleterecoleTable.TableName = "DELETEDRECORD"
            DeleterecoleTable.Columns.Add("ICON")
            DeleterecoleTable.Columns.Add("FOLTEMPLATEID")
            DeleterecoleTable.Columns.Add("FOLDERNAME")
            DeleterecoleTable.Columns.Add("FOLPARENTID")
            DeleterecoleTable.Columns.Add("FILEPATH")
            DeleterecoleTable.Columns.Add("SUBFOLDER")
            DeleterecoleTable.Columns.Add("APPLYCHANGE")
            dsFolderTemplate.Tables.Add(DeleterecoleTable)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Profile Template Table"
    ''' <summary>
    ''' Creates PROFILETEMPLATE as a child of FOLDERTEMPLATE. A profile row whose FOLTEMPLATEID has
    ''' no matching folder row is rejected while constraints are enforced.
    ''' </summary>
    Private Sub GenerateProfileTab()
        Try
            Dim tableProfile As DataTable = New DataTable()
            tableProfile.TableName = "PROFILETEMPLATE"
            tableProfile.Columns.Add("FOLTEMPLATEID")
            tableProfile.Columns.Add("PROFTEMPID")
            tableProfile.Columns.Add("PROFILEID")
            tableProfile.Columns.Add("DEFAULTPROFILE")
            dsFolderTemplate.Tables.Add(tableProfile)

            Dim fkc As ForeignKeyConstraint = New ForeignKeyConstraint("FK_PROFILETEMPLATE", dsFolderTemplate.Tables("FOLDERTEMPLATE").Columns("FOLTEMPLATEID"), dsFolderTemplate.Tables("PROFILETEMPLATE").Columns("FOLTEMPLATEID"))
            ' Cascade means deleting a folder row deletes its profile rows, and changing its id
            ' rewrites their FOLTEMPLATEID.
            fkc.DeleteRule = Rule.Cascade
            fkc.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("PROFILETEMPLATE").Constraints.Add(fkc)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Property Table"
    ''' <summary>
    ''' Creates PROPERTYTABLE, whose FOLDERFILEID column holds the folder id and carries property
    ''' value, mask and flag columns. Its cascading foreign key requires FOLDERTEMPLATE to exist
    ''' already.
    ''' </summary>
    Private Sub GeneratePropertyTab()
        Try
            Dim tablProperty As DataTable = New DataTable()
            tablProperty.TableName = "PROPERTYTABLE"
            tablProperty.Columns.Add("FOLDERFILEID")
            tablProperty.Columns.Add("PROPERTYID")
            tablProperty.Columns.Add("PROPERTYVALUE")
            tablProperty.Columns.Add("PROFILEID")
            tablProperty.Columns.Add("PROPERTYNAME")
            tablProperty.Columns.Add("DATATYPE")
            tablProperty.Columns.Add("REQUIREDFIELD", Type.GetType("System.Boolean"))
            tablProperty.Columns.Add("PROPERTYFLAG")
            tablProperty.Columns.Add("MASKNAME", Type.GetType("System.String"))
            tablProperty.Columns.Add("EDITMASK", Type.GetType("System.String"))
            tablProperty.Columns.Add("MASKTYPE", Type.GetType("System.String"))
            tablProperty.Columns.Add("MASKID", Type.GetType("System.String"))
            tablProperty.Columns.Add("SAMPLE", Type.GetType("System.String"))
            tablProperty.Columns.Add("LOCKED", Type.GetType("System.Boolean"))
            tablProperty.Columns.Add("DYNAMIC_TAGS", Type.GetType("System.String"))
            tablProperty.Columns.Add("UNIQUEVAL", Type.GetType("System.Boolean"))
            tablProperty.Columns.Add("ISLIVE", Type.GetType("System.Boolean"))
            dsFolderTemplate.Tables.Add(tablProperty)

            ' Deleting or re-keying a folder row also deletes or re-keys its property rows.
            Dim fkc As ForeignKeyConstraint = New ForeignKeyConstraint("FK_PROPERTYTEMPLATE", dsFolderTemplate.Tables("FOLDERTEMPLATE").Columns("FOLTEMPLATEID"), dsFolderTemplate.Tables("PROPERTYTABLE").Columns("FOLDERFILEID"))
            fkc.DeleteRule = Rule.Cascade
            fkc.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("PROPERTYTABLE").Constraints.Add(fkc)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Security Template Table"
    ''' <summary>
    ''' Creates SECURITYTABLE, whose rows pair a folder id with a user and rights value. Its foreign
    ''' key cascades deletes and id changes from FOLDERTEMPLATE.
    ''' </summary>
    Private Sub GenerateSecurityTab()
        Try
            Dim tableSecurity As DataTable = New DataTable()
            tableSecurity.TableName = "SECURITYTABLE"
            tableSecurity.Columns.Add("FOLDERFILEID")
            tableSecurity.Columns.Add("SECURITYID")
            tableSecurity.Columns.Add("USERID")
            tableSecurity.Columns.Add("URIGHTS")
            dsFolderTemplate.Tables.Add(tableSecurity)

            Dim fkc As ForeignKeyConstraint = New ForeignKeyConstraint("FK_SECURITYTEMPLATE", dsFolderTemplate.Tables("FOLDERTEMPLATE").Columns("FOLTEMPLATEID"), dsFolderTemplate.Tables("SECURITYTABLE").Columns("FOLDERFILEID"))
            fkc.DeleteRule = Rule.Cascade
            fkc.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("SECURITYTABLE").Constraints.Add(fkc)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Audit trail Template Table"
    ''' <summary>
    ''' Creates AUDITTABLE with the same cascading link to FOLDERTEMPLATE. Besides the columns
    ''' filled by the edit-mode query, it has an extra AUDITINHERIT column.
    ''' </summary>
    Private Sub GenerateAuditTrailTab()
        Try
            Dim tableAudit As DataTable = New DataTable()
            tableAudit.TableName = "AUDITTABLE"
            tableAudit.Columns.Add("FOLDERFILEID")
            tableAudit.Columns.Add("AUDITTEMPID")
            tableAudit.Columns.Add("AUDITFLG")
            tableAudit.Columns.Add("AUDITINHERIT")
            dsFolderTemplate.Tables.Add(tableAudit)

            Dim fkc As ForeignKeyConstraint = New ForeignKeyConstraint("FK_AUDITTABLE", dsFolderTemplate.Tables("FOLDERTEMPLATE").Columns("FOLTEMPLATEID"), dsFolderTemplate.Tables("AUDITTABLE").Columns("FOLDERFILEID"))
            fkc.DeleteRule = Rule.Cascade
            fkc.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("AUDITTABLE").Constraints.Add(fkc)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Generate Customise TABLE"
    ''' <summary>
    ''' Creates CUSTOMISETABLE, which holds per-folder column settings. AddNewFolderOrFile and
    ''' InheritCustomColumns filter this table by FOLTEMPLATEID.
    ''' </summary>
    Private Sub generateCustomiseTab()
        Try
            Dim tablColumns As DataTable = New DataTable()
            tablColumns.TableName = "CUSTOMISETABLE"
            tablColumns.Columns.Add("FOLTEMPLATEID")
            tablColumns.Columns.Add("PROPERTYID")
            tablColumns.Columns.Add("ORDERID")
            tablColumns.Columns.Add("USERID")
            tablColumns.Columns.Add("FILE ATTRIBUTES")
            ' The column name stays "FILE ATTRIBUTES" while the caption shown in bound controls
            ' comes from the localized resource.
            tablColumns.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
            dsFolderTemplate.Tables.Add(tablColumns)


            ' When a folder row is deleted, cascade also removes its column-setting rows.
            Dim fkc As ForeignKeyConstraint = New ForeignKeyConstraint("FK_CUSTOMISETABLE", dsFolderTemplate.Tables("FOLDERTEMPLATE").Columns("FOLTEMPLATEID"), dsFolderTemplate.Tables("CUSTOMISETABLE").Columns("FOLTEMPLATEID"))
            fkc.DeleteRule = Rule.Cascade
            fkc.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("CUSTOMISETABLE").Constraints.Add(fkc)
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Set User Define Tables"
    ''' <summary>
    ''' The order matters: FOLDERTEMPLATE is created first because every later table adds a foreign
    ''' key to it. If it fails, the later constraints cannot be built and the exception ends up
    ''' here.
    ''' </summary>
    Private Sub SetUserDefineTables()
        Try
            GenerateFolTemplateTab()
            GenerateProfileTab()
            GenerateSecurityTab()
            GenerateAuditTrailTab()
            generateCustomiseTab()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Save Data focus node"

    ''' <summary>
    ''' Saves the settings tab named by ModName and then always calls SaveFolderTemplate. The match
    ''' is case-insensitive after ToUpper.
    ''' </summary>
    Private Function SaveFocusNodeData(ByVal ModName As String) As Boolean
        Try
            Select Case ModName.ToUpper(Cl_En)
                Case "PROFILE"
                    SaveProfileData()
                ' "INDEX" saves nothing of its own; only SaveFolderTemplate below runs.
                Case "INDEX"

                Case "SECURITY"
                    SaveSecurityData()

                Case "COLUMNS"
                    SaveColoumnChooser()

                Case "AUDIT"
                    SaveAuditData()

                ' Any other name, including "", saves every tab in a fixed order: general,
                ' profile, security, audit, columns.
                Case Else
                    SaveGeneralData()
                    SaveProfileData()
                    SaveSecurityData()
                    SaveAuditData()
                    SaveColoumnChooser()
            End Select

            ' This runs after every branch, so even a single-tab save also writes the folder
            ' template.
            SaveFolderTemplate()
            Return True

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
            ' False is returned only when an exception reaches this Catch, after it has been
            ' logged.
            Return False
        End Try


    End Function
#End Region

End Class
