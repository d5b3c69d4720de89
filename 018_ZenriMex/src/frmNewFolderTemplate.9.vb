' Saves a folder template that the user built in the tree on this form, first in memory and then
' to the database. The save checks that the focused node's folder name is unique among its
' siblings, that the template name is non-empty, and that the template name is unique in
' FOLDERTEMPLATEMASTER. It then opens one transaction and writes the data. In Add mode it first
' creates the master row, whose returned id every later row uses as TEMPID. Each row of the
' FOLDERTEMPLATE table is then sent to NEWFOLDERTEMPLATE along with its profile, security, audit,
' column and file data, drawn from the sibling tables of dsFolderTemplate. In Edit mode the
' handler then updates the master row and removes the structures listed in DELETEDRECORD.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls.Internal
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel
Imports MelraNexApp
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraRichEdit.Model
Imports DVCommon
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Every check and every prompt runs before the transaction opens, so each early Exit Sub
    ''' leaves the database untouched. The shared values strFormMode, TemplateID, blnApplyAllFolder
    ''' and dsFolderTemplate decide what is written.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            'check for duplicate
            Dim nd As TreeListNode = trvFolder.FocusedNode
            ' A node with no parent is top level, so its siblings are the tree's root nodes;
            ' otherwise they are the parent's children.
            Dim nds As TreeListNodes = If(nd.ParentNode Is Nothing, trvFolder.Nodes, nd.ParentNode.Nodes)
            Dim intCnt As Integer = 0

            ' Counts the nodes under the focused node's parent, the focused node included, whose
            ' FOLDERNAME matches the focused node's own name, ignoring case under Cl_En. The loop
            ' stops at the second match because only a count above one blocks the save.
            For i As Integer = 0 To nds.Count - 1
                ' The focused node is itself one of the nodes in nds, so exactly one match is the
                ' normal case. Two matches means a sibling already has this name.
                If nds(i)("FOLDERNAME").ToString().ToUpper(Cl_En) = trvFolder.FocusedNode("FOLDERNAME").ToString().ToUpper(Cl_En) Then
                    intCnt += 1
                    If intCnt > 1 Then
                        Exit For
                    End If
                End If
            Next
            ' On a duplicate the name is blanked and the tree is made editable again so the user
            ' can type a new name; nothing has been written yet.
            If intCnt > 1 Then
                XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                trvFolder.FocusedNode.SetValue("FOLDERNAME", "")
                trvFolder.OptionsBehavior.Editable = True
                Exit Sub
            End If
            ' Editing is locked only after the folder name passed the duplicate check.
            trvFolder.OptionsBehavior.Editable = False
            ' Trim makes a name of only spaces count as empty.
            If txtTemplate.Text.Trim() = "" Then
                XtraMessageBox.Show(Me, Message("A222A"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                txtTemplate.Focus()
                Exit Sub
            End If
            If strFormMode = "Add" Then
                ' Add mode counts existing templates whose uppercased name equals the typed text,
                ' uppercased and with each single quote doubled so it stays inside the SQL
                ' literal; a name such as A'B is sent as A''B. Any count above zero stops the
                ' save.
                intCnt = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERTEMPLATEMASTER WHERE UPPER(TEMPLATENAME) =N'" & txtTemplate.Text.ToUpper().Replace("'", "''") & "'", False))
                If intCnt > 0 Then
                    XtraMessageBox.Show(Me, Message("A215") & txtTemplate.Text & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    txtTemplate.Focus()
                    Exit Sub
                End If
            Else
                ' Edit mode queries only when the text differs, ignoring case, from the name kept
                ' in txtTemplate.Tag. A template that keeps its name therefore never collides with
                ' itself; for example, Tag "Reports" and text "REPORTS" compare equal and skip the
                ' lookup.
                If txtTemplate.Text.Trim().ToUpper(Cl_En) <> txtTemplate.Tag.ToString().ToUpper(Cl_En) Then
                    intCnt = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERTEMPLATEMASTER WHERE UPPER(TEMPLATENAME) =N'" & txtTemplate.Text.ToUpper().Replace("'", "''") & "'", False))
                    If intCnt > 0 Then
                        XtraMessageBox.Show(Me, Message("A215") & txtTemplate.Text & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        txtTemplate.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' SaveFocusNodeData is asked to store the focused node's pending values; a False
            ' result ends the save before any database work.
            If Not SaveFocusNodeData("") Then Exit Sub

            ' blnCreateVersion is only ever set in Edit mode and only when the user answers Yes;
            ' Add mode always passes False.
            Dim blnCreateVersion As Boolean = False
            If strFormMode = "Edit" Then
                Dim dlg As New frmTemplateMsgBox
                ' Yes turns on applying changes to all folders and reads the version checkbox; any
                ' other answer clears blnApplyAllFolder. The checkbox is read before Dispose
                ' below.
                If dlg.ShowDialog(Me) = DialogResult.Yes Then
                    blnApplyAllFolder = True
                    blnCreateVersion = dlg.chkCreateVersion.Checked
                Else
                    blnApplyAllFolder = False
                End If
                dlg.Dispose()
            End If

            ' Every objDB call from here to CommitTran runs inside this transaction. A failure
            ' anywhere after this line reaches the Catch block, which undoes all of this save's
            ' writes.
            objDB.BeginTran()
            ' The wait dialog shown here is closed in Finally on every path.
            WaitDialogFrm(My.Resources.App_ApplyChanges, Nothing)

            ' These lists run in parallel: entry i of each list describes the same procedure
            ' parameter. Every Add below must therefore keep the same position in all five lists,
            ' although their order within one block does not matter.
            Dim arrfield As ArrayList
            Dim arrValue, arrTag As ArrayList
            Dim arrSize As ArrayList
            Dim arrType As ArrayList
            Dim retValue As ArrayList
            ' In Add mode the master row is written first with almost every folder field DBNull,
            ' because later rows need the template id that this call returns.
            If strFormMode = "Add" Then 'add folder template master
                '@intID ,@tempID  ,@tempName ,@tempDesc,@Uid,@AllowEdit,
                '@ffid,@ffname ,@fhead,@fpath ,
                '@pfid, @seid, @atid ,@auditValue ,@prid, @prvalue, @fpfid
                '@colprid,@orderindex,@profileValues,@defaultValues,@rightValue,@userValues, @FileContent, @applyparentProfile, @applyparentSecurity, @applyparentAudit,@auditInherit,@FolderDescription
                '@restrictionid 
                arrfield = New ArrayList
                arrValue = New ArrayList
                arrTag = New ArrayList
                retValue = New ArrayList
                arrType = New ArrayList
                arrSize = New ArrayList

                arrfield.Add("INTID")
                ' INTID is 1 for this master insert; the per-row call below sends 1 or 2 depending
                ' on the row's id.
                arrValue.Add(1)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Int)
                arrSize.Add(1)

                arrfield.Add("TEMPID")
                ' TEMPID is DBNull because no template id exists yet; the procedure supplies one
                ' through retValue.
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(3)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("TEMPNAME")
                arrValue.Add(txtTemplate.Text)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("TEMPDESC")
                arrValue.Add(txtDesc.Text)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("UID")
                arrValue.Add(strUserId)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(6)

                arrfield.Add("ALLOWEDIT")
                arrValue.Add(chkPreventEdit.Checked)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(1)

                arrfield.Add("FFID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(2)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("FFNAME")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("FHEAD")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("FPATH")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("PFID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(2)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("SEID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(2)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("ATID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(2)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("AUDITVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("PRID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("PRVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("FPFID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                arrfield.Add("COLPRID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("ORDERINDEX")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(250)

                arrfield.Add("PROFILEVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("DEFAULTVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("RIGHTVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("USERVALUE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarChar)
                arrSize.Add(1000)

                arrfield.Add("FILECONTENT")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.VarBinary)
                arrSize.Add(50)

                arrfield.Add("APPLYPARENTPROFILE")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Bit)
                arrSize.Add(2)

                arrfield.Add("APPLYPARENTSECURITY")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Bit)
                arrSize.Add(2)

                arrfield.Add("APPLYPARENTAUDIT")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Bit)
                arrSize.Add(2)

                arrfield.Add("AUDITINHERIT")

                arrValue.Add(System.DBNull.Value)

                arrTag.Add(1)
                arrType.Add(SqlDbType.Bit)
                arrSize.Add(2)

                arrfield.Add("FOLDERDESC")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(500)

                arrfield.Add("RESTRICTIONID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)


                arrfield.Add("RESTRICTIONICONID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Int)
                arrSize.Add(1)

                arrfield.Add("NOTES")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                ' A size of 0 is passed for NOTES here; the per-row call sizes NOTES from the text
                ' length instead.
                arrSize.Add(0)

                arrfield.Add("ACTUALICON")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Int)
                arrSize.Add(1)

                ' storeProcedureNonQuery fills retValue from the call.
                objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE", arrfield, arrValue, arrTag, retValue, arrType, arrSize)
                ' The first returned value becomes TemplateID, which every folder row below sends
                ' as TEMPID.
                TemplateID = retValue(0) 'template id

                ' The lists are cleared so the loop can build each row's call from empty lists.
                arrfield.Clear()
                arrValue.Clear()
                arrType.Clear()
                arrSize.Clear()
                arrTag.Clear()

            End If
            'folder template
            Dim ffid As Object
            ' Rows are visited by index. In Add mode every row is written; in Edit mode only rows
            ' flagged APPLYCHANGE are written. The id rewrites further down change values in place
            ' but never add or remove rows, so the index stays valid.
            For k As Integer = 0 To dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Count - 1
                If strFormMode = "Add" Or dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYCHANGE") = True Then
                    '@intID ,@tempID  ,@tempName ,@tempDesc,@Uid,@AllowEdit,
                    '@ffid,@ffname ,@fhead,@fpath ,
                    '@pfid, @seid, @atid ,@auditValue ,@prid, @prvalue, @fpfid
                    '@colprid,@orderindex,@profileValues,@defaultValues,@rightValue,@userValues, @FileContent, @applyparentProfile, @applyparentSecurity, @applyparentAudit,@auditInherit,@FolderDescription
                    '@restrictionid 
                    arrfield = New ArrayList
                    arrValue = New ArrayList
                    arrType = New ArrayList
                    retValue = New ArrayList
                    arrSize = New ArrayList
                    arrTag = New ArrayList

                    arrfield.Add("INTID")
                    ' INTID rules: Add mode sends 1. In Edit mode an id starting TDN sends 1, any
                    ' other id starting TD or TF sends 2, and any other id sends 1. The TDN test
                    ' must come first because every TDN id also starts with TD.
                    If strFormMode = "Add" Then
                        arrValue.Add(1)
                    ElseIf dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TF") Then
                        If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TDN") Then
                            arrValue.Add(1)
                        Else
                            arrValue.Add(2)
                        End If
                    Else
                        arrValue.Add(1)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Int)
                    arrSize.Add(1)

                    arrfield.Add("TEMPID")
                    arrValue.Add(TemplateID)
                    arrTag.Add(3)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    arrfield.Add("TEMPNAME")
                    arrValue.Add(txtTemplate.Text)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    arrSize.Add(250)

                    arrfield.Add("TEMPDESC")
                    arrValue.Add(txtDesc.Text)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    arrSize.Add(250)

                    arrfield.Add("UID")
                    arrValue.Add(strUserId)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(6)

                    arrfield.Add("ALLOWEDIT")
                    arrValue.Add(chkPreventEdit.Checked)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(1)


                    arrfield.Add("FFID")
                    ' FFID follows the same split as INTID. Only an Edit-mode id that starts TD or
                    ' TF but not TDN is sent as is; all others send DBNull. ffid keeps the same
                    ' value for the FOLDERTEMPLATESTRUCTURE lookup after the row is built.
                    If strFormMode = "Add" Then
                        arrValue.Add(System.DBNull.Value)
                        ffid = System.DBNull.Value
                    ElseIf dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TF") Then
                        If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TDN") Then
                            arrValue.Add(System.DBNull.Value)
                            ffid = System.DBNull.Value
                        Else
                            arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID"))
                            ffid = dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID")
                        End If
                    Else
                        arrValue.Add(System.DBNull.Value)
                        ffid = System.DBNull.Value
                    End If

                    arrTag.Add(3)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    arrfield.Add("FFNAME")
                    ' FHEAD sends FOLPARENTID as it stands now, so in Add mode it already holds a
                    ' parent's new id if that parent was written earlier in this loop.
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLDERNAME"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    arrSize.Add(250)

                    arrfield.Add("FHEAD")
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLPARENTID"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    arrfield.Add("FPATH")
                    ' Only a non-null, non-empty FILEPATH is sent; an empty string becomes DBNull.
                    ' The same test decides below whether file bytes are read.
                    If Not IsDBNull(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH")) AndAlso dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH") <> "" Then
                        arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH"))
                    Else
                        arrValue.Add(System.DBNull.Value)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    arrSize.Add(250)
                    Dim dtr() As DataRow
                    ' Profile rows are matched on FOLTEMPLATEID, and only the first match's
                    ' PROFTEMPID is used for PFID.
                    dtr = dsFolderTemplate.Tables("PROFILETEMPLATE").Select("FOLTEMPLATEID = '" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    arrfield.Add("PFID")
                    ' For a row flagged APPLYCHANGE, a profile template id is sent only when
                    ' rdoProfileOption is on index 2 and the first match has a non-null
                    ' PROFTEMPID; other options send DBNull. A row without the flag, which is
                    ' reachable only in Add mode, always sends the first match's id when one
                    ' exists.
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYCHANGE") = True Then
                        If rdoProfileOption.SelectedIndex = 2 Then
                            If dtr.Count > 0 Then
                                If IsDBNull(dtr(0)("PROFTEMPID")) Then
                                    arrValue.Add(System.DBNull.Value)
                                Else
                                    arrValue.Add(dtr(0)("PROFTEMPID"))
                                End If
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    Else
                        If dtr.Count > 0 Then
                            If IsDBNull(dtr(0)("PROFTEMPID")) Then
                                arrValue.Add(System.DBNull.Value)
                            Else
                                arrValue.Add(dtr(0)("PROFTEMPID"))
                            End If

                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    End If
                    arrTag.Add(3)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    ' Security uses the same rule as PFID, reading SECURITYID from SECURITYTABLE
                    ' (matched on FOLDERFILEID) and gated by rdoSecurityOption.
                    dtr = dsFolderTemplate.Tables("SECURITYTABLE").Select("FOLDERFILEID = '" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    arrfield.Add("SEID")
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYCHANGE") = True Then
                        If rdoSecurityOption.SelectedIndex = 2 Then
                            If dtr.Count > 0 Then
                                If IsDBNull(dtr(0)("SECURITYID")) Then
                                    arrValue.Add(System.DBNull.Value)
                                Else
                                    arrValue.Add(dtr(0)("SECURITYID"))
                                End If
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    Else
                        If dtr.Count > 0 Then
                            If IsDBNull(dtr(0)("SECURITYID")) Then
                                arrValue.Add(System.DBNull.Value)
                            Else
                                arrValue.Add(dtr(0)("SECURITYID"))
                            End If
                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    End If
                    arrTag.Add(3)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)
                    ' flgAudit stays 0 unless the first matching audit row has an AUDITFLG value.
                    Dim flgAudit As Int16 = 0
                    ' Audit follows the same rule as PFID, with AUDITTEMPID and rdoAuditOption.
                    ' dtr is left holding these audit rows for AUDITVALUE below.
                    dtr = dsFolderTemplate.Tables("AUDITTABLE").Select("FOLDERFILEID = '" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    arrfield.Add("ATID")
                    If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYCHANGE") = True Then
                        If rdoAuditOption.SelectedIndex = 2 Then
                            If dtr.Count > 0 Then
                                If IsDBNull(dtr(0)("AUDITTEMPID")) Then
                                    arrValue.Add(System.DBNull.Value)
                                Else
                                    arrValue.Add(dtr(0)("AUDITTEMPID"))
                                End If
                            Else
                                arrValue.Add(System.DBNull.Value)
                            End If
                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    Else
                        If dtr.Count > 0 Then
                            If IsDBNull(dtr(0)("AUDITTEMPID")) Then
                                arrValue.Add(System.DBNull.Value)
                            Else
                                arrValue.Add(dtr(0)("AUDITTEMPID"))
                            End If
                        Else
                            arrValue.Add(System.DBNull.Value)
                        End If
                    End If
                    arrTag.Add(3)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    arrfield.Add("AUDITVALUE")
                    ' AUDITVALUE sends the whole AUDITFLG string, and flgAudit takes only its
                    ' first character, converted to a number; for example, "1..." gives 1. An
                    ' empty AUDITFLG or a non-digit first character throws and rolls the save
                    ' back. When there is no audit row, both remaining branches send DBNull.
                    If dtr.Count > 0 Then
                        If IsDBNull(dtr(0)("AUDITFLG")) Then
                            arrValue.Add(System.DBNull.Value)
                            flgAudit = 0
                        Else
                            arrValue.Add(dtr(0)("AUDITFLG"))
                            flgAudit = dtr(0)("AUDITFLG").ToString.Substring(0, 1)
                        End If
                    ElseIf dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYPARENTAUDIT") = True Then
                        'not loaded in dataset collection.
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(System.DBNull.Value)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    arrfield.Add("PRID")
                    ' PRID, PRVALUE and FPFID are always DBNull in the per-row call.
                    arrValue.Add(System.DBNull.Value)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    arrfield.Add("PRVALUE")
                    arrValue.Add(System.DBNull.Value)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    arrfield.Add("FPFID")
                    arrValue.Add(System.DBNull.Value)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    Dim colprId As String = ""  'collection property id
                    Dim colororder As String = ""   'collection property order
                    ' Builds two comma-terminated lists in step from CUSTOMISETABLE. For example,
                    ' rows (P1, 3) and (P2, 5) give "P1,P2," and "3,5,". Both branches of the If
                    ' append the same way, and no rows leaves both empty, which sends DBNull.
                    dtr = dsFolderTemplate.Tables("CUSTOMISETABLE").Select("FOLTEMPLATEID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    For kr As Integer = 0 To dtr.Count - 1
                        If colprId = "" Then
                            colprId = dtr(kr)("PROPERTYID") & ","
                            colororder = dtr(kr)("ORDERID") & ","
                        Else
                            colprId = colprId & dtr(kr)("PROPERTYID") & ","
                            colororder = colororder & dtr(kr)("ORDERID") & ","
                        End If
                    Next
                    arrfield.Add("COLPRID")
                    If colprId = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(colprId)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    arrfield.Add("ORDERINDEX")
                    If colororder = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(colororder)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(250)

                    Dim profVal As String = ""
                    Dim defVal As String = "" 'default value.0 or 1
                    ' Profile ids are joined with commas and no trailing comma, and defVal holds
                    ' one 1 or 0 per id, in the same order, from DEFAULTPROFILE. For example, rows
                    ' (A, True) and (B, False) give "A,B" and "1,0".
                    dtr = dsFolderTemplate.Tables("PROFILETEMPLATE").Select("FOLTEMPLATEID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    'profile values
                    If dtr.Count > 0 Then
                        For i As Integer = 0 To dtr.Count - 1
                            If i = 0 Then
                                profVal = dtr(i)("PROFILEID")
                                If dtr(i)("DEFAULTPROFILE") = True Then
                                    defVal = "1"
                                Else
                                    defVal = "0"
                                End If
                            Else
                                If dtr(i)("DEFAULTPROFILE") = True Then
                                    defVal = defVal & ",1"
                                Else
                                    defVal = defVal & ",0"
                                End If
                                profVal = profVal & "," & dtr(i)("PROFILEID")

                            End If
                        Next
                    Else
                        profVal = ""
                        defVal = ""
                    End If
                    arrfield.Add("PROFILEVALUE")
                    If profVal = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(profVal)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    arrfield.Add("DEFAULTVALUE")
                    If defVal = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(defVal)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(1000)

                    Dim roleVal As String = "" 'role values
                    Dim userVal As String = ""

                    ' Security rows whose USERID is "UR00" are skipped; the rest add URIGHTS and
                    ' USERID with trailing commas, in step. If every row is skipped, both strings
                    ' stay empty and DBNull is sent.
                    dtr = dsFolderTemplate.Tables("SECURITYTABLE").Select("FOLDERFILEID ='" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") & "'")
                    If dtr.Count > 0 Then
                        For i As Integer = 0 To dtr.Count - 1
                            If dtr(i)("USERID") <> "UR00" Then

                                If roleVal = "" Then

                                    roleVal = dtr(i)("URIGHTS") & ","
                                    userVal = dtr(i)("USERID") & ","
                                Else
                                    roleVal = roleVal & dtr(i)("URIGHTS") & ","
                                    userVal = userVal & dtr(i)("USERID") & ","

                                End If
                            End If
                        Next
                    Else
                        roleVal = ""
                        userVal = ""
                    End If
                    arrfield.Add("RIGHTVALUE")
                    If roleVal = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(roleVal)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    ' The size is the string length plus one, so "5,7," (length 4) gives 5 and an
                    ' empty string gives 1.
                    arrSize.Add(roleVal.Length + 1)

                    arrfield.Add("USERVALUE")
                    If userVal = "" Then
                        arrValue.Add(System.DBNull.Value)
                    Else
                        arrValue.Add(userVal)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarChar)
                    arrSize.Add(userVal.Length + 1)

                    Dim fileContent() As Byte
                    arrfield.Add("FILECONTENT")
                    ' The file's attributes are reset to Normal before it is opened. Its length is
                    ' taken from FileInfo, narrowed by CInt, and then that many bytes are read
                    ' from the stream into the parameter.
                    If Not IsDBNull(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH")) AndAlso dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH") <> "" Then
                        Dim objFinfo As New FileInfo(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH").ToString())
                        File.SetAttributes(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH").ToString(), FileAttributes.Normal)
                        Dim longLength As Long = objFinfo.Length
                        Dim fs As FileStream = New FileStream(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FILEPATH").ToString(), FileMode.Open)
                        Dim br As BinaryReader = New BinaryReader(fs)
                        fileContent = br.ReadBytes(CInt(longLength))
                        br.Close()
                        fs.Close()
                        arrValue.Add(fileContent)
                    Else
                        arrValue.Add(System.DBNull.Value)
                    End If
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.VarBinary)
                    ' The VarBinary size is the byte count from UBound + 1 when fileContent holds
                    ' bytes, and 0 otherwise.
                    If fileContent Is Nothing Then
                        arrSize.Add(0)
                    Else
                        arrSize.Add(UBound(fileContent) + 1)
                    End If

                    arrfield.Add("APPLYPARENTPROFILE")

                    ' The three inherit flags are copied from the row unchanged.
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYPARENTPROFILE"))

                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Bit)
                    arrSize.Add(2)

                    arrfield.Add("APPLYPARENTSECURITY")

                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYPARENTSECURITY"))



                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Bit)
                    arrSize.Add(2)

                    arrfield.Add("APPLYPARENTAUDIT")
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("APPLYPARENTAUDIT"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Bit)
                    arrSize.Add(2)

                    arrfield.Add("AUDITINHERIT")
                    ' AUDITINHERIT sends the number taken from the first AUDITFLG character, or 0.
                    arrValue.Add(flgAudit)
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Bit)
                    arrSize.Add(2)

                    arrfield.Add("FOLDERDESC")

                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLDERDESC"))

                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    arrSize.Add(500)

                    arrfield.Add("RESTRICTIONID")
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("RESTRICTIONID"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Char)
                    arrSize.Add(10)

                    arrfield.Add("RESTRICTIONICONID")
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("RESTRICTIONICONID"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.Int)
                    arrSize.Add(1)

                    arrfield.Add("NOTES")
                    arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("NOTES"))
                    arrTag.Add(1)
                    arrType.Add(SqlDbType.NVarChar)
                    ' The NOTES size is the text length; a DBNull note converts to an empty string
                    ' and gives 0.
                    arrSize.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("NOTES").ToString.Length)

                    arrfield.Add("ACTUALICON")
                    ' A null ACTUALICON falls back to 1.
                    If IsDBNull(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("ACTUALICON")) Then
                        arrValue.Add(1)
                    Else
                        arrValue.Add(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("ACTUALICON"))
                    End If
                    arrType.Add(SqlDbType.Int)
                    arrSize.Add(1)
                    arrTag.Add(1)
                    ' The stored folder name is read before NEWFOLDERTEMPLATE runs for this row,
                    ' so ftname holds the value as it was before this row's write. It is used only
                    ' when changes are applied to all folders.
                    Dim ftname As String = objDB.cmdExecuteScalar("SELECT  FILEFOLDERNAME FROM FOLDERTEMPLATESTRUCTURE WHERE FILEFOLDERID ='" & ffid & "' AND FTID ='" & TemplateID & "'", False)
                    ' After this call retValue(1) holds the id that the new-row branches below
                    ' write back into the dataset.
                    objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE", arrfield, arrValue, arrTag, retValue, arrType, arrSize)
                    ' In Add mode each row's temporary id is replaced by the returned id, and
                    ' every row whose FOLPARENTID held the old id is pointed at the new one. For
                    ' example, a temporary id X returned as F9 turns children with parent X into
                    ' parent F9, so children later in the loop send F9 as FHEAD. AcceptChanges
                    ' marks these edits as unchanged in the dataset.
                    If strFormMode = "Add" Then 'update parent id
                        Dim strMatchId As String = dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID")
                        'update generated folder template id tothe dataset
                        dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") = retValue(1)
                        dtr = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLPARENTID ='" & strMatchId & "'")
                        If dtr.Count > 0 Then
                            For dr As Integer = 0 To dtr.Count - 1
                                dtr(dr)("FOLPARENTID") = retValue(1)
                            Next
                        End If
                        dsFolderTemplate.Tables("FOLDERTEMPLATE").AcceptChanges()
                    Else
                        ' In Edit mode only TDN rows get the same id rewrite. When changes apply
                        ' to all folders, they also pass their row to ApplytoAllFolderFile; other
                        ' TD or TF rows pass Nothing instead of the row.
                        If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TDN") Then
                            Dim strMatchId As String = dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID")
                            'update generated folder template id tothe dataset
                            dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID") = retValue(1)
                            dtr = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLPARENTID ='" & strMatchId & "'")
                            If dtr.Count > 0 Then
                                For dr As Integer = 0 To dtr.Count - 1
                                    dtr(dr)("FOLPARENTID") = retValue(1)
                                Next
                            End If
                            dsFolderTemplate.Tables("FOLDERTEMPLATE").AcceptChanges()
                            If blnApplyAllFolder Then
                                ApplytoAllFolderFile(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID"), ftname, dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k), blnCreateVersion)
                            End If
                        ElseIf dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID").ToString().StartsWith("TF") Then
                            If blnApplyAllFolder Then
                                ApplytoAllFolderFile(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(k)("FOLTEMPLATEID"), ftname, Nothing, blnCreateVersion)
                            End If
                        End If
                    End If
                    ' The lists are cleared; the next row creates fresh lists anyway.
                    arrfield.Clear()
                    arrValue.Clear()
                    arrType.Clear()
                    arrSize.Clear()
                    arrTag.Clear()
                End If

            Next
            'delete folder template softdeleted structure
            If strFormMode = "Edit" Then
                'update master

                arrfield = New ArrayList
                ' In Edit mode the master row is updated with INTID 2, the trimmed name and
                ' description, and a DBNull UID. TID sends TemplateID, which this method never
                ' assigns in Edit mode, so it keeps the value the form set earlier.
                arrValue = New ArrayList
                arrTag = New ArrayList
                retValue = New ArrayList
                arrType = New ArrayList
                arrSize = New ArrayList
                ''''@intID ,@tempname  ,@tempDesc,@Uid,@Template_ID
                arrfield.Add("INTID")
                arrValue.Add(2)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Int)
                arrSize.Add(1)

                arrfield.Add("TNAME")
                arrValue.Add(txtTemplate.Text.Trim)
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("TDESC")
                arrValue.Add(txtDesc.Text.Trim())
                arrTag.Add(1)
                arrType.Add(SqlDbType.NVarChar)
                arrSize.Add(250)

                arrfield.Add("UID")
                arrValue.Add(System.DBNull.Value)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(6)

                arrfield.Add("ALLOWEDIT")
                arrValue.Add(chkPreventEdit.Checked)
                arrTag.Add(1)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(1)

                arrfield.Add("TID")
                arrValue.Add(TemplateID)
                arrTag.Add(3)
                arrType.Add(SqlDbType.Char)
                arrSize.Add(10)

                ' The master update runs after every changed row has been written, still inside
                ' the same transaction.
                objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE_MASTER", arrfield, arrValue, arrTag, retValue, arrType, arrSize)
                arrfield.Clear()
                arrValue.Clear()
                arrType.Clear()
                arrSize.Clear()
                arrTag.Clear()
                ' Each row in DELETEDRECORD is removed through DELETEFOLDERTEMPLATESTRUCTURE using
                ' the shorter overload, which takes only names and values. APPLYSUBFOLDER is "1"
                ' or "0" from the earlier Yes/No answer.
                For k As Integer = 0 To dsFolderTemplate.Tables("DELETEDRECORD").Rows.Count - 1
                    arrfield = New ArrayList
                    arrValue = New ArrayList
                    arrfield.Add("TEMPLATEOBJID")
                    arrValue.Add(dsFolderTemplate.Tables("DELETEDRECORD").Rows(k)("FOLTEMPLATEID"))
                    arrfield.Add("APPLYSUBFOLDER")
                    If blnApplyAllFolder Then
                        arrValue.Add("1")
                    Else
                        arrValue.Add("0")
                    End If
                    objDB.storeProcedureNonQuery("DELETEFOLDERTEMPLATESTRUCTURE", arrfield, arrValue)
                    arrfield.Clear()
                    arrValue.Clear()
                Next

            End If

            ' LastUpdatedID and the OK result are set only when the commit returns; setting
            ' DialogResult closes the modal form.
            objDB.CommitTran()
            LastUpdatedID = TemplateID
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' A failure once the transaction is open rolls back every write of this save; any
            ' failure leaves the dialog open. The full exception text is shown only when show_error
            ' is set.
            WriteLog(ex.ToString())
            If objDB.blnTran Then objDB.RollbackTran()
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' Finally also runs after the early Exit Sub checks, before the wait dialog was ever
            ' shown.
            WaitDialogFormClose(False)
        End Try
    End Sub

End Class
