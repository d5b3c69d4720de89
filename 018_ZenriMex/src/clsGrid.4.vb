' Sets up the explorer grid's columns (widths, visible order, captions) and the sort order of its
' bound data view for one folder, or only the sort order when the thumbnail view is active. In
' grid mode a database function decides the path: if the user has a customised layout for the
' folder, FOLDERSETTING rows place each column at FixcolCount plus its ORDERID; otherwise a fixed
' layout is built by stepping the running position chrcount, with the column set depending on the
' folder path. The method reads and writes shared class state such as sortString, dsColumnChooser,
' strSaveSearchNo and blnthumbnail. It must run after the grid is bound to a DataView that has the
' named columns, because it indexes columns by field name and casts DataSource. Errors are logged,
' and the Finally block still applies the icon widths and hidden columns in grid mode.
Imports MelranexBL
Imports DVCommon
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.IO
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Pdf
Imports System.Drawing.Imaging

Partial Public Class clsGrid
    Implements IDisposable

#Region "Methods"
    ''' <summary>
    ''' fldrPath selects which folder's settings are read; the value "DV" switches to rows whose
    ''' FOLDERID is null and to the PATH/document-id column handling.
    ''' </summary>
    Public Sub setGridColumns(Optional ByVal fldrPath As String = "")
        ' Running visible position for the fixed layout. It starts at 2 because ICON takes index 0
        ' and FLAGICON index 1, which puts NAME at 2.
        Dim chrcount As Short = 2
        ' Set when the child tab control's selected page is the "all sections" page; it decides
        ' whether SECTIONNAME is appended at the end.
        Dim blnSectionAllFound As Boolean = False
        Try

            ' Start from the default order so that every path that finds no usable stored order
            ' still ends with a valid sort expression.
            sortString = DefaultSortString
            If Not blnthumbnail Then
                ' Apply the remembered widths. Each key is looked up by field name before use, so
                ' keys with no matching grid column are skipped rather than throwing.
                For i As Integer = 0 To htColumnWidth.Count - 1
                    If gvExplorer.Columns.Contains(gvExplorer.Columns.ColumnByFieldName(htColumnWidth.Keys(i).ToString)) Then
                        gvExplorer.Columns(htColumnWidth.Keys(i).ToString).Width = htColumnWidth.Item(htColumnWidth.Keys(i).ToString)
                    End If
                Next i

                gvExplorer.Columns("ICON").VisibleIndex = 0                 'SPECIAL CHARACTER.
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1             'FLAG ICON
                gvExplorer.Columns("NAME").VisibleIndex = chrcount          'NAME
                gvExplorer.Columns("PAGECOUNT").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                gvExplorer.Columns("TOKENID").Visible = False              'TOKENID VISIBLE FALSE AS NOT REQUIRED IN GRID

                ' The child tab control is checked for by the key "tcchild" but read through
                ' objMain.tcChild.Name, so both must refer to the same control for the cast to
                ' succeed.
                If objMain.tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") Then

                    If CType(objMain.tcmain.SelectedTabPage.Controls(objMain.tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Text = My.Resources.clsGrid_Section_All Then

                        blnSectionAllFound = True

                    End If
                End If

                gvExplorer.Columns("DOCTYPE").Visible = False

                ' A scalar database function reports whether this user has a customised column set
                ' for the folder. Single quotes in the folder and user values are doubled before
                ' they are embedded in the SQL text.
                If CBool(objDB.cmdExecuteScalar("SELECT DBO.ISCUSTOMISECOLUMN('" & Replace(fldrPath, "'", "''") & "','" & Replace(strUserId, "'", "''") & "')", False)) Then

                    ' The rows come back ordered by ORDERID, so columns are assigned positions in
                    ' ascending order.
                    dsColumnChooser = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, ORDERID, USERID,SORTORDER FROM FOLDERSETTING WHERE FOLDERID='" & Replace(fldrPath, "'", "''") & "' AND USERID='" & Replace(strUserId, "'", "''") & "' ORDER BY ORDERID")

                    ' When ToCheck_ALLUSERSetting_Columns returns True, rows for user id UR0000 on
                    ' the same folder are loaded into the same dataset through the overload that
                    ' takes dsColumnChooser.
                    If objMain.ToCheck_ALLUSERSetting_Columns(dsColumnChooser) = True Then
                        objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, ORDERID, USERID,SORTORDER FROM FOLDERSETTING WHERE FOLDERID='" & Replace(fldrPath, "'", "''") & "' AND USERID='UR0000' ORDER BY ORDERID", dsColumnChooser, Nothing)
                    End If

                    ' Every optional column is hidden first, so only the columns named in the
                    ' settings rows reappear.
                    gvExplorer.Columns("DESCRIPTION").VisibleIndex = -1                'DESCRIPTION
                    gvExplorer.Columns("DISPLAY SIZE").VisibleIndex = -1               'DISPLAY SIZE
                    gvExplorer.Columns("CREATED DATE").VisibleIndex = -1               'CREATED DATE
                    gvExplorer.Columns("MODIFIED DATE").VisibleIndex = -1              'MODIFIED DATE
                    gvExplorer.Columns("ACCESSED DATE").VisibleIndex = -1              'ACCESSED DATE
                    gvExplorer.Columns("VERSION").VisibleIndex = -1                    'VERSION
                    gvExplorer.Columns("OUT BY").VisibleIndex = -1                     'OUT BY
                    gvExplorer.Columns("PAGECOUNT").VisibleIndex = -1                  'PAGECOUNT
                    gvExplorer.Columns("SECTIONNAME").VisibleIndex = -1                'SECTIONNAME
                    gvExplorer.Columns("LOCATION").VisibleIndex = -1                   'LOCATION
                    gvExplorer.Columns("ID").VisibleIndex = -1                          'DOC_ID
                    gvExplorer.Columns("DOCUMENTID").VisibleIndex = -1                 'DOCUMENTID
                    gvExplorer.Columns("FLAGNAME").VisibleIndex = -1                   'FLAG NAME

                    ' Each row maps its PROPERTYID to a column and places it at FixcolCount plus
                    ' ORDERID. For example, if FixcolCount were 3, an ORDERID of "2" gives
                    ' VisibleIndex 5. A non-numeric ORDERID makes the conversion throw, and the
                    ' Catch block handles it.
                    For j As Int16 = 0 To dsColumnChooser.Tables(0).Rows.Count - 1
                        Select Case dsColumnChooser.Tables(0).Rows(j)("PROPERTYID").ToString()
                            ' TH0000 and DC0000 rows are accepted but change no column here.
                            Case "TH0000"          'Thumbnail view
                            Case "DC0000"
                            Case "DC0001"
                                gvExplorer.Columns("DESCRIPTION").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                ' chrcount follows the most recently assigned position in every DC
                                ' branch below.
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0002"
                                gvExplorer.Columns("DISPLAY SIZE").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0003"
                                gvExplorer.Columns("VERSION").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0004"
                                gvExplorer.Columns("OUT BY").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0005"
                                gvExplorer.Columns("PAGECOUNT").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0006"
                                gvExplorer.Columns("MODIFIED DATE").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0007"
                                gvExplorer.Columns("CREATED DATE").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0008"
                                gvExplorer.Columns("ACCESSED DATE").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0009"
                                gvExplorer.Columns("LOCATION").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0010"
                                ' In the "DV" folder, PATH is shown in the document-id slot with
                                ' the document-id caption, and ID stays hidden. In other folders,
                                ' ID takes the slot and PATH is hidden.
                                If fldrPath = "DV" Then
                                    gvExplorer.Columns("ID").VisibleIndex = -1
                                    gvExplorer.Columns("PATH").Caption = My.Resources.clsGrid_Cap_DocID
                                    gvExplorer.Columns("PATH").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                Else
                                    gvExplorer.Columns("PATH").VisibleIndex = -1
                                    gvExplorer.Columns("ID").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                End If
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0011"
                                gvExplorer.Columns("DOCUMENTID").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0012"
                                gvExplorer.Columns("FLAGNAME").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            Case "DC0013"
                                gvExplorer.Columns("OWNER").VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                chrcount = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                            ' SO0000 carries the stored sort: " 1" becomes " ASC" and " 2" becomes
                            ' " DESC". For example, "NAME 2" becomes "NAME DESC". Trimming four
                            ' characters gives "NAME ", and Trim leaves the field name "NAME".
                            Case "SO0000"          'SORT ORDER
                                sortString = dsColumnChooser.Tables(0).Rows(j)("SORTORDER").ToString
                                sortString = sortString.Replace(" 1", " ASC")
                                sortString = sortString.Replace(" 2", " DESC")
                                Dim strFieldname As String = ""

                                ' DESC is tested first and the suffix length matches the keyword
                                ' found (4 for DESC, 3 for ASC).
                                If sortString.ToUpper(Cl_En).Contains("DESC") Then
                                    strFieldname = sortString.Substring(0, sortString.Length - 4).ToString
                                ElseIf sortString.ToUpper(Cl_En).Contains("ASC") Then
                                    strFieldname = sortString.Substring(0, sortString.Length - 3).ToString
                                End If

                                'FOR CUSTOMIZED COLUMN DELETED CHECKS
                                If gvExplorer.Columns.Contains(gvExplorer.Columns(strFieldname.Trim)) = False Then
                                    ' If the stored field no longer exists as a grid column, the
                                    ' default order is used instead of a sort on a missing field.
                                    sortString = DefaultSortString
                                End If
                                ' TAG is put ahead of the chosen order, so rows are grouped by TAG
                                ' before the user's sort applies. The sort is set on the
                                ' underlying table's DefaultView.
                                CType(gvExplorer.DataSource, DataView).Table.DefaultView.Sort = "TAG," & sortString
                            ' Any other PROPERTYID is treated directly as a column field name and
                            ' placed only if that column exists.
                            Case Else
                                If gvExplorer.Columns(dsColumnChooser.Tables(0).Rows(j)("PROPERTYID")) IsNot Nothing Then
                                    gvExplorer.Columns(dsColumnChooser.Tables(0).Rows(j)("PROPERTYID").ToString()).VisibleIndex = FixcolCount + CType(dsColumnChooser.Tables(0).Rows(j)("ORDERID").ToString(), Double)
                                End If
                        End Select
                    Next

                    ' In the all-sections view, SECTIONNAME is pushed to Columns.Count, past every
                    ' other column. The flag is cleared so the later all-sections block does not
                    ' place it a second time.
                    If blnSectionAllFound Then
                        gvExplorer.Columns("SECTIONNAME").VisibleIndex = gvExplorer.Columns.Count
                        blnSectionAllFound = False
                    End If
                Else
                    ' No customisation: hide the optional columns, then rebuild a fixed layout
                    ' from chrcount.
                    gvExplorer.Columns("DESCRIPTION").VisibleIndex = -1                'DESCRIPTION
                    gvExplorer.Columns("DISPLAY SIZE").VisibleIndex = -1               'DISPLAY SIZE
                    gvExplorer.Columns("CREATED DATE").VisibleIndex = -1               'CREATED DATE
                    gvExplorer.Columns("MODIFIED DATE").VisibleIndex = -1              'MODIFIED DATE
                    gvExplorer.Columns("ACCESSED DATE").VisibleIndex = -1              'ACCESSED DATE
                    gvExplorer.Columns("VERSION").VisibleIndex = -1                    'VERSION
                    gvExplorer.Columns("OUT BY").VisibleIndex = -1                     'OUT BY
                    gvExplorer.Columns("PAGECOUNT").VisibleIndex = -1                  'PAGECOUNT
                    gvExplorer.Columns("SECTIONNAME").VisibleIndex = -1                'SECTIONNAME
                    gvExplorer.Columns("LOCATION").VisibleIndex = -1                   'LOCATION
                    gvExplorer.Columns("ID").VisibleIndex = -1                         'DOCID
                    gvExplorer.Columns("ID").VisibleIndex = -1                         'DOCID
                    gvExplorer.Columns("ID").VisibleIndex = -1                         'DOCID
                    gvExplorer.Columns("DOCUMENTID").VisibleIndex = -1                 'DOCUMENT ID
                    gvExplorer.Columns("FLAGNAME").Visible = False

                    ' The "DV" folder reads the user's stored order from rows whose FOLDERID is
                    ' null. Every other folder reads the row for that folder.
                    If fldrPath.ToUpper(Cl_En) = "DV" Then
                        sortString = objDB.cmdExecuteScalar("SELECT SORTORDER FROM FOLDERSETTING WHERE FOLDERID IS NULL AND PROPERTYID='SO0000' AND USERID='" & Replace(strUserId, "'", "''") & "'", False)
                    Else
                        sortString = objDB.cmdExecuteScalar("SELECT SORTORDER FROM FOLDERSETTING WHERE FOLDERID='" & Replace(fldrPath, "'", "''") & "' AND PROPERTYID='SO0000' AND USERID='" & Replace(strUserId, "'", "''") & "'", False)
                    End If

                    ' "-1" or an empty result means no stored order exists, so the default is
                    ' used.
                    If sortString = "-1" Or sortString = "" Then
                        sortString = DefaultSortString
                    End If

                    sortString = sortString.Replace(" 1", " ASC")
                    sortString = sortString.Replace(" 2", " DESC")

                    'LOR FOR THE WORKFLOW FOLDERS MANAGEMAENT
                    If (fldrPath.StartsWith("MW") = True) OrElse (fldrPath = "FD99999999") Then
                        gvExplorer.Columns("LOCATION").Visible = True
                    End If
                    ' In a saved-search result (SS9999 in FD99999999), SERIESNAME is inserted
                    ' right after NAME at position 3. strSaveSearchNo is cleared so the insertion
                    ' happens only on this call.
                    If (strSaveSearchNo = "SS9999") And (fldrPath = "FD99999999") Then
                        chrcount = chrcount + 1
                        gvExplorer.Columns("SERIESID").Caption = My.Resources.SeriesID
                        gvExplorer.Columns("SERIESNAME").Caption = My.Resources.SeriesName
                        gvExplorer.Columns("SERIESNAME").Visible = True
                        gvExplorer.Columns("SERIESNAME").VisibleIndex = chrcount
                        gvExplorer.Columns("SERIESNAME").Width = 120

                        strSaveSearchNo = ""
                    End If


                    ' Trace without the series column: chrcount 2 becomes 3 for DESCRIPTION, then
                    ' 4 is ready for the next column.
                    chrcount = chrcount + 1
                    gvExplorer.Columns("DESCRIPTION").VisibleIndex = chrcount
                    chrcount = chrcount + 1

                    ' Folders other than exactly "MW", "MWRA" and "WORKFLOW" continue the
                    ' sequence. From 4 this gives DISPLAY SIZE 4, VERSION 5, OUT BY 6, PAGECOUNT 7
                    ' and MODIFIED DATE 8, with further columns after that.
                    If fldrPath <> "MW" And fldrPath <> "MWRA" And fldrPath <> "WORKFLOW" Then
                        gvExplorer.Columns("DISPLAY SIZE").VisibleIndex = chrcount  'DISPLAY SIZE
                        chrcount = chrcount + 1

                        gvExplorer.Columns("VERSION").VisibleIndex = chrcount      'VERSION
                        chrcount = chrcount + 1

                        gvExplorer.Columns("OUT BY").VisibleIndex = chrcount       'OUT BY
                        chrcount = chrcount + 1

                        gvExplorer.Columns("PAGECOUNT").VisibleIndex = chrcount    'PAGECOUNT
                        chrcount = chrcount + 1

                        gvExplorer.Columns("MODIFIED DATE").VisibleIndex = chrcount    'MODIFIED DATE
                        chrcount = chrcount + 1
                        ' Only MW-prefixed folders also show CREATED DATE and ACCESSED DATE (9 and
                        ' 10 in the trace above).
                        If (fldrPath.StartsWith("MW") = True) Then
                            gvExplorer.Columns("CREATED DATE").VisibleIndex = chrcount 'CREATED DATE
                            chrcount = chrcount + 1

                            gvExplorer.Columns("ACCESSED DATE").VisibleIndex = chrcount    'ACCESSED DATE
                            chrcount = chrcount + 1
                        End If
                        ' MW-prefixed folders and FD99999999 end with LOCATION. All other folders
                        ' end with an id column instead.
                        If (fldrPath.StartsWith("MW") = True) OrElse (fldrPath = "FD99999999") Then
                            gvExplorer.Columns("LOCATION").VisibleIndex = chrcount     'LOCATION
                            chrcount = chrcount + 1
                        Else
                            ' In "DV", PATH takes the document-id caption and the slot, and copies
                            ' ID's width so the column keeps the width ID would have had.
                            If fldrPath = "DV" Then
                                gvExplorer.Columns("ID").VisibleIndex = -1
                                gvExplorer.Columns("PATH").Caption = My.Resources.clsGrid_Cap_DocID
                                gvExplorer.Columns("PATH").VisibleIndex = chrcount
                                gvExplorer.Columns("PATH").Width = gvExplorer.Columns("ID").Width
                            Else
                                gvExplorer.Columns("PATH").VisibleIndex = -1
                                ' The first 10 characters of the focused tree node's PATH are
                                ' passed to ISDOCIDSETTINGS_ONCABINET. When it returns true,
                                ' DOCUMENTID is shown in place of ID. A PATH shorter than 10
                                ' characters raises an exception, which the Catch block logs.
                                If CBool(objDB.cmdExecuteScalar("SELECT DBO.ISDOCIDSETTINGS_ONCABINET('" & Replace(objMain.trvExplorer.FocusedNode("PATH").ToString().Substring(0, 10), "'", "''") & "')", False)) Then
                                    gvExplorer.Columns("ID").VisibleIndex = -1
                                    gvExplorer.Columns("DOCUMENTID").VisibleIndex = chrcount
                                Else
                                    gvExplorer.Columns("ID").VisibleIndex = chrcount
                                    gvExplorer.Columns("DOCUMENTID").VisibleIndex = -1
                                End If

                            End If
                        End If
                    Else
                        ' For "MW", "MWRA" and "WORKFLOW", LOCATION is hidden again even though it
                        ' was made visible above. The other optional columns stay hidden from the
                        ' earlier reset.
                        gvExplorer.Columns("LOCATION").Visible = False
                    End If

                End If

                ' blnSectionAllFound can still be true here only after the non-customised branch,
                ' because the customised branch clears it. SECTIONNAME then goes one position
                ' after the last column placed.
                If objMain.tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") Then

                    If CType(objMain.tcmain.SelectedTabPage.Controls(objMain.tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Text = My.Resources.clsGrid_Section_All Then

                        'This is for <all> folder
                        If blnSectionAllFound Then
                            chrcount = chrcount + 1
                            gvExplorer.Columns("SECTIONNAME").VisibleIndex = chrcount          'SECTIONNAME
                        End If

                    End If
                End If
            Else
                ' Thumbnail mode changes no grid columns; it only reads the stored sort order for
                ' the folder.
                Dim dsSortOrder As DataSet
                If fldrPath.ToUpper(Cl_En) = "DV" Then
                    dsSortOrder = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, SORTORDER, USERID FROM FOLDERSETTING WHERE FOLDERID IS NULL AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='SO0000' ORDER BY ORDERID")
                Else
                    dsSortOrder = objDB.cmdDataset("SELECT FOLDERID, PROPERTYID, SORTORDER, USERID FROM FOLDERSETTING WHERE FOLDERID='" & Replace(fldrPath, "'", "''") & "' AND USERID='" & Replace(strUserId, "'", "''") & "' AND PROPERTYID='SO0000' ORDER BY ORDERID")
                End If

                ' Rows.Count is used as a Boolean, so any non-zero count is true. Only the first
                ' row is read, and a null SORTORDER becomes "-1".
                If dsSortOrder.Tables(0).Rows.Count Then
                    For Each dsDatarow As DataRow In dsSortOrder.Tables(0).Rows()
                        sortString = IIf(IsDBNull(dsDatarow("SORTORDER")) = True, "-1", dsDatarow("SORTORDER"))
                        Exit For
                    Next
                Else
                    sortString = DefaultSortString
                End If

                ' Only orders starting with MODIFIED, CREATED, ACCESSED, SIZE, NAME or EXTENSION
                ' are kept. Anything else, including "-1", falls back to the default.
                If sortString = "-1" Or Not (sortString.ToUpper(Cl_En).StartsWith("MODIFIED") Or sortString.ToUpper(Cl_En).StartsWith("CREATED") Or sortString.ToUpper(Cl_En).StartsWith("ACCESSED") Or sortString.ToUpper(Cl_En).StartsWith("SIZE") Or _
                        sortString.ToUpper(Cl_En).StartsWith("NAME") Or sortString.ToUpper(Cl_En).StartsWith("EXTENSION")) Then
                    sortString = DefaultSortString
                End If

                sortString = sortString.Replace(" 1", " ASC")
                sortString = sortString.Replace(" 2", " DESC")
                ' As in the grid, TAG comes first, but here the sort is applied to lvexplorer's
                ' data view.
                CType(lvexplorer.DataSource, DataView).Table.DefaultView.Sort = "TAG," & sortString

            End If
        Catch ex As System.Exception
            ' The exception text is always written to the log, and shown in a message box only
            ' when show_error is set.
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        Finally

            ' Finally runs even after an exception, so in grid mode the icon widths, the flag
            ' caption and the hidden DIGISIGN column are applied whichever branch ran.
            If Not blnthumbnail Then
                gvExplorer.Columns("FLAGICON").Width = 25                                  'FLAG ICON WIDTH
                gvExplorer.Columns("ICON").Width = 25                                      'SPECIAL CHARACTER WIDTH

                gvExplorer.Columns("FLAGICON").Caption = My.Resources.clsGrid_Cap_Flag  'This is for Caption to be set while Customising Column
                gvExplorer.Columns("DIGISIGN").Visible = False

                If Not focNode Is Nothing Then
                    ' For a focused node tagged "MWCO", the OUT BY column is hidden regardless of
                    ' the layout set above.
                    If focNode.Tag.ToString = "MWCO" Then
                        gvExplorer.Columns("OUT BY").Visible = False
                    End If
                End If
            End If
        End Try
    End Sub
#End Region
End Class
