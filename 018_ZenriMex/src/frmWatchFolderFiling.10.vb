' Registers a folder tree in the profile-property dataset, taking the tree either from a local
' directory or from a server watch-folder listing read through a database function. Each folder
' and file gets folder path, section and description from a matching FILEDETAILS row, plus the
' form's notes, icon and workflow values, and is passed to setFiledetailsprofiledata. All of this
' shares ProfPropWF.dsFl_Prof. ReplaceFirstOccurrence is a separate string helper.
Imports System.IO
Imports DevExpress.Pdf.Native
Imports DevExpress.Utils.DirectXPaint
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraWaitForm
Imports DocumentDropHandler
Imports DVCommon
Imports DVCommon.ApplicationPath
Imports DVUser.DVUserControl
Imports ProfileProperty


Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Replaces only the first match: it removes oldVal's length at the IndexOf position, then
    ''' inserts newVal there. Example: "a-b-c" with "-" and "+" finds index 1 and gives "a+b-c". If
    ''' oldVal is absent, IndexOf gives -1 and Remove throws, so the error is logged and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function ReplaceFirstOccurrence(ByVal str As String, ByRef oldVal As String, ByRef newVal As String) As String
        Try
            Dim i As Integer = str.IndexOf(oldVal)
            Return str.Remove(i, oldVal.Length).Insert(i, newVal)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' blnwfserver picks the local or the server branch. With blnAplyPropVal True every entry is
    ''' passed on; with False only entries that have no PROPERTIES row yet are added, and their new
    ''' property values are blanked. strdocidSWF is read only by the server branch. No value is ever
    ''' assigned, so callers get Nothing.
    ''' </summary>
    Private Function getAll_filesFolders(ByVal str As String, ByVal blnwfserver As Boolean, ByVal blnAplyPropVal As Boolean, Optional ByVal strdocidSWF As String = "")
        Try
            'FOR Windows folder
            If blnwfserver = False Then
                Dim di As New IO.DirectoryInfo(str)
                Dim aryDirs As IO.DirectoryInfo() = di.GetDirectories()

                For i As Integer = 0 To aryDirs.Count - 1
                    Dim strfilename As String = aryDirs(i).FullName
                    Dim strfoldername As String = Nothing, strsection As String = Nothing, strdesc As String = Nothing
                    Dim strdocid As String
                    ' If several FILEDETAILS rows share this path, the last one wins. If none
                    ' match, folder, section and description stay Nothing.
                    Dim catenodeList As Object = (From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS") Select N Where N.Item("FILEPATH").Equals(aryDirs(i).FullName))

                    For Each node As DataRow In catenodeList
                        strfoldername = node.Item("FOLDERPATH").ToString
                        strsection = node.Item("SECTION").ToString
                        strdocid = node.Item("PROFILEID")
                        strdesc = node.Item("DESC")
                    Next

                    If blnAplyPropVal = True Then
                        ' Folders pass their own name as the second argument, whereas files in the
                        ' loop below pass "".
                        ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                    Else
                        ' Skipping paths that already have PROPERTIES rows keeps a repeated pass
                        ' from overwriting values already entered. The rows just created are then
                        ' cleared to "".
                        If (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename)).Count = 0 Then
                            ' The thirteenth argument is True here but False in the matching file
                            ' call further down.
                            ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, True, True, Nothing)
                            For Each rows In (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename))
                                rows("PROPERTYVALUE") = ""
                            Next
                        End If
                    End If

                    ' Recurses before the files of this level are listed, so a whole subtree is
                    ' registered before its parent's files. The recursive call catches its own
                    ' exceptions, so a failing subfolder does not stop its siblings.
                    getAll_filesFolders(aryDirs(i).FullName, False, blnAplyPropVal)
                Next

                ' Files are read only after every subdirectory at this level has been walked.
                Dim aryfiles As IO.FileInfo() = di.GetFiles()

                For j As Integer = 0 To aryfiles.Count - 1
                    Dim strfilename As String = aryfiles(j).FullName
                    Dim strfoldername As String = Nothing, strsection As String = Nothing, strdesc As String = Nothing
                    Dim strdocid As String
                    Dim catenodeList As Object = (From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS") Select N Where N.Item("FILEPATH").Equals(aryfiles(j).FullName))

                    For Each node As DataRow In catenodeList
                        strfoldername = node.Item("FOLDERPATH").ToString
                        strsection = node.Item("SECTION").ToString
                        strdocid = node.Item("PROFILEID").ToString
                        strdesc = node.Item("DESC")
                    Next

                    If blnAplyPropVal = True Then
                        ProfPropWF.setFiledetailsprofiledata(strfilename, "", strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                    Else
                        If (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename)).Count = 0 Then
                            ProfPropWF.setFiledetailsprofiledata(strfilename, "", strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                            For Each rows In (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename))
                                rows("PROPERTYVALUE") = ""
                            Next
                        End If
                    End If

                Next

            Else
                'FOR watch folder server

                Dim dt As New DataTable
                ' Single quotes are doubled so the path can sit inside the SQL string literal. For
                ' example, "O'Neil" becomes "O''Neil". Each returned row supplies FID and
                ' PHYSICALPATH.
                dt = objDB.cmdDataTable(String.Format("SELECT * FROM DBO.GETFILEFOLDERLISTWF_SERVER('{0}')", Replace(str, "'", "''")))
                Dim dr As DataRow

                For Each dr In dt.Rows
                    ' The upper-cased FID decides the branch. Rows starting with "WD" pass True as
                    ' the thirteenth argument, and all other rows pass False.
                    If dr.Item("FID").ToString.ToUpper(Cl_En).StartsWith("WD") Then
                        Dim strfilename As String = dr.Item("PHYSICALPATH")
                        Dim strfoldername, strsection, strdesc As String
                        Dim strdocid As String
                        ' The lookup is keyed by strdocidSWF, not by this row's path, so every row
                        ' in the listing gets the same folder, section and description.
                        Dim catenodeList As Object = (From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS") Select N Where N.Item("FILEPATH").Equals(strdocidSWF))

                        For Each node As DataRow In catenodeList
                            strfoldername = node.Item("FOLDERPATH").ToString
                            strsection = node.Item("SECTION").ToString
                            strdocid = node.Item("PROFILEID")
                            strdesc = node.Item("DESC")
                        Next

                        ' In this branch the apply and non-apply calls are the same. The only
                        ' difference is whether rows that already have properties are skipped.
                        If blnAplyPropVal = True Then
                            ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, True, True, Nothing)
                        Else
                            If (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename)).Count = 0 Then
                                ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, True, True, Nothing)
                                For Each rows In (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename))
                                    rows("PROPERTYVALUE") = ""
                                Next
                            End If
                        End If

                    Else

                        Dim strfilename As String = dr.Item("PHYSICALPATH")
                        Dim strfoldername, strsection, strdesc As String
                        Dim strdocid As String
                        ' Keyed by strdocidSWF as in the "WD" branch, so the metadata again comes
                        ' from one shared FILEDETAILS row.
                        Dim catenodeList As Object = (From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS") Select N Where N.Item("FILEPATH").Equals(strdocidSWF))

                        For Each node As DataRow In catenodeList
                            strfoldername = node.Item("FOLDERPATH").ToString
                            strsection = node.Item("SECTION").ToString
                            strdesc = node.Item("DESC")
                            strdocid = node.Item("PROFILEID").ToString
                        Next

                        If blnAplyPropVal = True Then
                            ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                        Else
                            ' Same skip-and-blank rule as the other branches, so existing property
                            ' values survive a pass with blnAplyPropVal False.
                            If (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename)).Count = 0 Then
                                ProfPropWF.setFiledetailsprofiledata(strfilename, IO.Path.GetFileName(strfilename), strfoldername, strsection, strdesc, "", 2, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                                For Each rows In (From N In ProfPropWF.dsFl_Prof.Tables("PROPERTIES") Select N Where N.Item("FILEPATH").Equals(strfilename))
                                    rows("PROPERTYVALUE") = ""
                                Next
                            End If
                        End If

                    End If


                Next

                ' Only the server branch creates a table, so it is the only place that disposes
                ' one.
                dt.Dispose()
            End If

        Catch ex As Exception
            ' Failures are always logged, and a message box appears only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function

End Class
