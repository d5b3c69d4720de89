' Builds the caption and HTML tooltip for the search tab that is currently selected, and handles
' three toolbar and menu clicks on the main form. SetSearchTabText finds the saved-search row for
' that tab in dsSaveSearch by the tab page's Name. It picks a short caption from the first
' criterion that matches, then appends every criterion into one HTML string used as the tab's
' tooltip, with names and property labels looked up through objDB. The click handlers call
' ChangeDescGrid or open frmChooseFileTemplate, either to open a template or to manage templates.
' Every method catches its own exceptions and sends them to WriteLogError, so failures never reach
' the caller.
#Region "Imports"
Imports DVUser

Imports System.Data
Imports System.IO
Imports DVCommon.ModMain
Imports DevExpress.DXperience.Demos
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports System.Security.Permissions
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraSpellChecker.Native
Imports DevExpress.XtraBars
Imports Microsoft.Win32.TaskScheduler
Imports DVCommon.ModArchieveDeletePolicy
Imports dvArchieveDeletePolicy.ModArchieveDeletePolicy
Imports DevExpress.XtraPrinting
Imports DevExpress.Pdf


#End Region
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' dtDate must have "English" and "Reg_Lang" columns. A stored value that matches an English
    ''' entry is shown as the Reg_Lang text from the same row. The saved-search tables must already
    ''' hold rows whose SEARCHTAB equals the selected tab page's Name.
    ''' </summary>
    Public Sub SetSearchTabText(ByVal dtDate As DataTable)
        Try

            Dim supertooltip As DevExpress.Utils.SuperToolTip

            Dim str As String
            ' The tooltip stays open while the pointer is over it and closes on a click. An
            ' AutoPopDelay of Integer.MaxValue means it does not hide on a timer in practice.
            searchTabTooltipctrl.KeepWhileHovered = True
            searchTabTooltipctrl.CloseOnClick = DevExpress.Utils.DefaultBoolean.True
            searchTabTooltipctrl.AutoPopDelay = Integer.MaxValue

            supertooltip = New DevExpress.Utils.SuperToolTip()
            ' The tooltip text built below uses <color=r,g,b> and <br/> tags, so HTML rendering
            ' must be on for them to show as formatting instead of literal text.
            searchTabTooltipctrl.AllowHtmlText = True
            ' Selects the saved-search row for the tab by its Name and takes the first match. If
            ' no row exists, indexing (0) throws, the Catch logs it, and both the caption and the
            ' tooltip stay unchanged.
            Dim drSaveSearch As DataRow = dsSaveSearch.Tables("SAVESEARCH").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")(0)
            ' Caption precedence: a saved search name (SSNAME) overrides everything. Next come the
            ' name/description/version/note text flags, then content search (SCONT), then the
            ' first matching criterion for the search type. Each later branch only runs when the
            ' earlier ones are blank or not "Y".
            If drSaveSearch("SSNAME").ToString <> "" Then
                objMain.tcmain.SelectedTabPage.Text = drSaveSearch("SSNAME").ToString
            Else
                ' VB's Or evaluates all four flag reads. The result is the same as a short-circuit
                ' check, because each read is only a column lookup.
                If drSaveSearch("SFNAME").ToString = "Y" Or _
                    drSaveSearch("SDESC").ToString = "Y" Or _
                    drSaveSearch("SVERSION").ToString = "Y" Or _
                    drSaveSearch("SNOTE").ToString = "Y" Then

                    If drSaveSearch("SEARCHTEXT").ToString <> "" Then
                        objMain.tcmain.SelectedTabPage.Text = drSaveSearch("SEARCHTEXT").ToString
                    End If
                ElseIf drSaveSearch("SCONT").ToString = "Y" Then
                    ' For content searches, type "1" keeps the text in SEARCHTEXT and type "2"
                    ' keeps it in PS_TEXTINFILE. Any other type leaves the caption as it was.
                    If drSaveSearch("TYPEOFSEARCH").ToString = "1" Then
                        If drSaveSearch("SEARCHTEXT").ToString <> "" Then
                            objMain.tcmain.SelectedTabPage.Text = drSaveSearch("SEARCHTEXT").ToString
                        End If
                    ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "2" Then
                        If drSaveSearch("PS_TEXTINFILE").ToString <> "" Then
                            objMain.tcmain.SelectedTabPage.Text = drSaveSearch("PS_TEXTINFILE").ToString
                        End If
                    End If
                Else
                    ' For type "1", only the first criterion found in this ElseIf chain sets the
                    ' caption. With FILEMODE "Created Date", an empty FROM_DT and DAYS "7", the
                    ' caption becomes "Created = in last 7 days" even if an owner or size is also
                    ' set.
                    If drSaveSearch("TYPEOFSEARCH").ToString = "1" Then
                        If drSaveSearch("FILEMODE").ToString = "Created Date" Then
                            If drSaveSearch("FROM_DT").ToString <> "" Then
                                objMain.tcmain.SelectedTabPage.Text = "Created = " & drSaveSearch("FROM_DT").ToString & " - " & drSaveSearch("THROUGH_DT").ToString
                            ElseIf drSaveSearch("DAYS").ToString <> "" Then
                                objMain.tcmain.SelectedTabPage.Text = "Created = in last " & drSaveSearch("DAYS").ToString & " days"
                            End If
                        ElseIf drSaveSearch("FILEMODE").ToString = "Modified Date" Then
                            If drSaveSearch("FROM_DT").ToString <> "" Then
                                objMain.tcmain.SelectedTabPage.Text = "Modified = " & drSaveSearch("FROM_DT").ToString & " - " & drSaveSearch("THROUGH_DT").ToString
                            ElseIf drSaveSearch("DAYS").ToString <> "" Then
                                objMain.tcmain.SelectedTabPage.Text = "Modified = in last " & drSaveSearch("DAYS").ToString & " days"
                            End If
                        ElseIf drSaveSearch("CHECKEDBY").ToString <> "" Then
                            Dim strCheckBy, strOwner As String
                            ' CHECKEDBY holds a user ID. The caption shows the USERNAME returned
                            ' for it, with any single quotes in the ID doubled so the literal
                            ' stays intact.
                            strCheckBy = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID ='" & drSaveSearch("CHECKEDBY").ToString.Replace("'", "''") & "'", False)
                            objMain.tcmain.SelectedTabPage.Text = "CheckOut By = " & strCheckBy
                        ElseIf drSaveSearch("OWNERID").ToString <> "" Then
                            Dim strOwner As String
                            strOwner = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID ='" & drSaveSearch("OWNERID").ToString.Replace("'", "''") & "'", False)
                            objMain.tcmain.SelectedTabPage.Text = "Owner = " & strOwner
                        ElseIf drSaveSearch("SIZEMODE").ToString <> "" And drSaveSearch("FSIZE").ToString <> "" Then
                            ' Both the size mode and the size must be present. For example,
                            ' SIZEMODE ">" and FSIZE "500" give "Size = > 500 KB".
                            objMain.tcmain.SelectedTabPage.Text = "Size = " & drSaveSearch("SIZEMODE").ToString & " " & drSaveSearch("FSIZE").ToString & " KB"
                        ElseIf Not String.IsNullOrEmpty(drSaveSearch("FLAGNAME").ToString) Then
                            objMain.tcmain.SelectedTabPage.Text = "Doc Status = " & drSaveSearch("FLAGNAME").ToString
                        ElseIf drSaveSearch("SPROFILE").ToString = "1" Then
                            ' The profile criteria sit in the SSPROFILE table, keyed by the same
                            ' tab Name. Only the first row's property is used for the caption.
                            Dim drSSProfile As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")(0)
                            Dim sProperty As String = objDB.cmdExecuteScalar("SELECT PROPERTYNAME FROM PROPERTIES WHERE PROPERTYID = '" & drSSProfile("PROPERTYID").ToString.Replace("'", "''") & "'", False).ToString
                            ' The caption is set only when the property lookup does not return
                            ' "-1". On "-1" the tab keeps its current text.
                            If sProperty.ToString <> "-1" Then
                                Dim strIndexValue As String = sProperty & ": " + drSSProfile("PROPERTYVALUE")
                                objMain.tcmain.SelectedTabPage.Text = strIndexValue
                            End If
                        End If
                    ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "2" Then
                        If drSaveSearch("FILEMODE").ToString = "Created Date" Then
                            ' Type "2" keeps the created-date choice as an English phrase in
                            ' PS_CRDTVALUE, which is translated through dtDate. If no dtDate row
                            ' matches, dr(0) throws and the Catch ends the whole method.
                            Dim dr() As DataRow = dtDate.Select("English = '" + drSaveSearch("PS_CRDTVALUE").ToString.Replace("'", "''") + "'")
                            objMain.tcmain.SelectedTabPage.Text = "Created = " & dr(0)("Reg_Lang").ToString
                        ElseIf drSaveSearch("FILEMODE").ToString = "Modified Date" Then
                            Dim dr() As DataRow = dtDate.Select("English = '" + drSaveSearch("PS_MDDTVALUE").ToString.Replace("'", "''") + "'")
                            objMain.tcmain.SelectedTabPage.Text = "Modified = " & dr(0)("Reg_Lang").ToString
                        ElseIf Not String.IsNullOrEmpty(drSaveSearch("FLAGNAME").ToString) Then
                            objMain.tcmain.SelectedTabPage.Text = "Doc Status = " & drSaveSearch("FLAGNAME").ToString
                        ElseIf Not String.IsNullOrEmpty(drSaveSearch("PS_DOCID").ToString) Then
                            objMain.tcmain.SelectedTabPage.Text = "Doc ID = " & drSaveSearch("PS_DOCID").ToString
                        ElseIf drSaveSearch("SPROFILE").ToString = "1" Then
                            Dim drSSProfile As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")(0)
                            Dim sProperty As String = objDB.cmdExecuteScalar("SELECT PROPERTYNAME FROM PROPERTIES WHERE PROPERTYID = '" & drSSProfile("PROPERTYID").ToString.Replace("'", "''") & "'", False).ToString
                            If sProperty.ToString <> "-1" Then
                                Dim strIndexValue As String = sProperty & ": " + drSSProfile("PROPERTYVALUE")
                                objMain.tcmain.SelectedTabPage.Text = strIndexValue
                            End If
                        End If
                    ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "3" Then
                        If Not String.IsNullOrEmpty(drSaveSearch("SEARCHTEXT").ToString) Then
                            objMain.tcmain.SelectedTabPage.Text = drSaveSearch("SEARCHTEXT").ToString
                        End If
                        If Not String.IsNullOrEmpty(drSaveSearch("PS_DOCID").ToString) Then
                            objMain.tcmain.SelectedTabPage.Text = "Doc ID = " & drSaveSearch("PS_DOCID").ToString
                            str = str & "<color=122,122,122>Doc ID:</color> " + drSaveSearch("PS_DOCID").ToString + "<br/>"
                        End If
                    End If
                End If
            End If
            ' Tooltip building starts here and does not depend on which caption branch ran above.
            ' The text-flag and content lines use = rather than &, so they start the tooltip
            ' string. All later sections append to it.
            If drSaveSearch("SFNAME").ToString = "Y" Or _
                drSaveSearch("SDESC").ToString = "Y" Or _
                drSaveSearch("SVERSION").ToString = "Y" Or _
                drSaveSearch("SNOTE").ToString = "Y" Then
                ' Type "1" labels the text match with version notes included, and type "2"
                ' without. Type "3" adds the line only when SEARCHTEXT is not empty.
                If drSaveSearch("TYPEOFSEARCH").ToString = "1" Then
                    str = "<color=122,122,122>Name, Desc, Notes, Ver.Notes:</color> " + drSaveSearch("SEARCHTEXT").ToString + "<br/>"
                ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "2" Then
                    str = "<color=122,122,122>Name, Desc, Notes:</color> " + drSaveSearch("SEARCHTEXT").ToString + "<br/>"
                ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "3" Then
                    If drSaveSearch("SEARCHTEXT").ToString <> "" Then
                        str = "<color=122,122,122>Name, Desc, Notes:</color> " + drSaveSearch("SEARCHTEXT").ToString + "<br/>"
                    End If
                End If
            ElseIf drSaveSearch("SCONT").ToString = "Y" Then
                If drSaveSearch("TYPEOFSEARCH").ToString = "1" Then
                    str = "<color=122,122,122>Text Inside Files:</color>  " + drSaveSearch("SEARCHTEXT").ToString + "<br/>"
                ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "2" Then
                    str = "<color=122,122,122>Text Inside Files:</color>  " + drSaveSearch("PS_TEXTINFILE").ToString + "<br/>"
                ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "3" Then
                    If drSaveSearch("SEARCHTEXT").ToString <> "" Then
                        str = "<color=122,122,122>Text Inside Files:</color>  " + drSaveSearch("SEARCHTEXT").ToString + "<br/>"
                    End If
                End If
            End If

            ' Unlike the caption chain, these are separate If blocks. For type "1", every
            ' criterion that is set adds its own line: created or modified date, checked-out user,
            ' owner, size and status.
            If drSaveSearch("TYPEOFSEARCH").ToString = "1" Then
                If drSaveSearch("FILEMODE").ToString = "Created Date" Then
                    ' A FROM_DT range wins over DAYS. With FROM_DT empty and DAYS "30", the line
                    ' reads "Created: in last 30 days".
                    If drSaveSearch("FROM_DT").ToString <> "" Then
                        str = str & "<color=122,122,122>Created:</color> " + drSaveSearch("FROM_DT").ToString + " - " + drSaveSearch("THROUGH_DT").ToString + "<br/>"
                    ElseIf drSaveSearch("DAYS").ToString <> "" Then
                        str = str & "<color=122,122,122>Created:</color> in last " + drSaveSearch("DAYS").ToString + " days<br/>"
                    End If
                End If
                If drSaveSearch("FILEMODE").ToString = "Modified Date" Then
                    If drSaveSearch("FROM_DT").ToString <> "" Then
                        str = str & "<color=122,122,122>Modified:</color> " + drSaveSearch("FROM_DT").ToString + " - " + drSaveSearch("THROUGH_DT").ToString + "<br/>"
                    ElseIf drSaveSearch("DAYS").ToString <> "" Then
                        str = str & "<color=122,122,122>Modified:</color> in last " + drSaveSearch("DAYS").ToString + " days<br/>"
                    End If
                End If
                If drSaveSearch("CHECKEDBY").ToString <> "" Then
                    Dim strCheckBy, strOwner As String
                    strCheckBy = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID ='" & drSaveSearch("CHECKEDBY").ToString.Replace("'", "''") & "'", False)
                    ' The checked-out user's ID is turned into USERNAME through the same lookup
                    ' the caption uses.
                    str = str & "<color=122,122,122>CheckOut By:</color> " + strCheckBy + "<br/>"
                End If
                If drSaveSearch("OWNERID").ToString <> "" Then
                    Dim strOwner As String
                    strOwner = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID ='" & drSaveSearch("OWNERID").ToString.Replace("'", "''") & "'", False)
                    str = str & "<color=122,122,122>Owner:</color> " + strOwner + "<br/>"
                End If
                If drSaveSearch("SIZEMODE").ToString <> "" And drSaveSearch("FSIZE").ToString <> "" Then
                    str = str & "<color=122,122,122>Size:</color> " + drSaveSearch("SIZEMODE").ToString + " " + drSaveSearch("FSIZE").ToString + " KB<br/>"
                End If
                If Not String.IsNullOrEmpty(drSaveSearch("FLAGNAME").ToString) Then
                    str = str & "<color=122,122,122>Doc Status:</color> " + drSaveSearch("FLAGNAME").ToString + "<br/>"
                End If
            ElseIf drSaveSearch("TYPEOFSEARCH").ToString = "2" Then
                If drSaveSearch("FILEMODE").ToString = "Created Date" Then
                    ' For type "2", the stored English date phrase is shown in its Reg_Lang form.
                    ' A phrase missing from dtDate makes dr(0) throw, which aborts the tooltip.
                    Dim dr() As DataRow = dtDate.Select("English = '" + drSaveSearch("PS_CRDTVALUE").ToString.Replace("'", "''") + "'")
                    str = str & "<color=122,122,122>Created:</color> " + dr(0)("Reg_Lang").ToString + "<br/>"
                End If
                If drSaveSearch("FILEMODE").ToString = "Modified Date" Then
                    Dim dr() As DataRow = dtDate.Select("English = '" + drSaveSearch("PS_MDDTVALUE").ToString.Replace("'", "''") + "'")
                    str = str & "<color=122,122,122>Modified:</color> " + dr(0)("Reg_Lang").ToString + "<br/>"
                End If
                If Not String.IsNullOrEmpty(drSaveSearch("FLAGNAME").ToString) Then
                    str = str & "<color=122,122,122>Doc Status:</color> " + drSaveSearch("FLAGNAME").ToString + "<br/>"
                End If
                If Not String.IsNullOrEmpty(drSaveSearch("PS_DOCID").ToString) Then
                    str = str & "<color=122,122,122>Doc ID:</color> " + drSaveSearch("PS_DOCID").ToString + "<br/>"
                End If
            End If
            ' The profile section lists every SSPROFILE row for this tab. It runs in one of three
            ' modes: a named profile, no profile and no property ("Any"/"Index Value"), or no
            ' profile with a single property. If none of these applies, nothing is appended.
            If drSaveSearch("SPROFILE").ToString = "1" Then
                Dim strindexvalue As String
                Dim drSSProfile As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")(0)
                ' The PROFILEID is resolved to PROFILENAME. A result other than "-1" selects the
                ' named-profile mode, where each row's own property name is looked up.
                Dim strProfileName As String = objDB.cmdExecuteScalar("SELECT PROFILENAME FROM PROFILE WHERE PROFILEID = '" & drSSProfile("PROFILEID").ToString.Replace("'", "''") & "'", False).ToString
                Dim sProperty As String
                If strProfileName.ToString <> "-1" Then
                    ' The same SSPROFILE rows are selected again, this time as the full set, so
                    ' each saved property condition gets its own line, not just the first.
                    Dim drSSProfileProperty() As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")
                    For Each dr As DataRow In drSSProfileProperty
                        sProperty = objDB.cmdExecuteScalar("SELECT PROPERTYNAME FROM PROPERTIES WHERE PROPERTYID = '" & dr("PROPERTYID").ToString.Replace("'", "''") & "'", False).ToString
                        If sProperty.ToString <> "-1" Then
                            ' For type "1" rows that carry a CONDITION, the condition is always
                            ' printed in blue on its own line before the property. Other rows get
                            ' that blue line only when the value is found in dtDate.
                            If drSaveSearch("TYPEOFSEARCH").ToString = "1" And dr("CONDITION").ToString <> "" Then
                                ' A property value that matches an English phrase in dtDate is
                                ' shown translated. For example, with CRITERIA "Equals", the value
                                ' prints as "[equals] " followed by the Reg_Lang text.
                                Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                                If drd.Count() <> 0 Then
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                                Else
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                                End If
                            Else
                                Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                                If drd.Count() <> 0 Then
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                                Else
                                    ' No date match: the line shows the raw PROPERTYVALUE, e.g.
                                    ' "Invoice No: [contains] abc", with the criteria lowercased
                                    ' in brackets.
                                    strindexvalue = strindexvalue & "<color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                                End If
                            End If
                        ElseIf dr("PROPERTYVALUE").ToString <> "" Then
                            sProperty = "Property"
                            If drSaveSearch("TYPEOFSEARCH").ToString = "1" And dr("CONDITION").ToString <> "" Then
                                Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                                If drd.Count() <> 0 Then
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                                Else
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                                End If
                            Else
                                Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                                If drd.Count() <> 0 Then
                                    strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                                Else
                                    ' With no property name and no date match, the line shows
                                    ' "Property: Any" and then the value on a separate "Property
                                    ' Value" line.
                                    strindexvalue = strindexvalue & "<color=122,122,122>" & sProperty & ":</color> Any <br/><color=122,122,122>Property Value: </color>[" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                                End If
                            End If
                        End If
                    Next
                    ' The profile heading goes before the collected property lines, after a blank
                    ' line that separates it from the file criteria.
                    str = str & "<br/><color=122,122,122>Profile:</color> " & strProfileName + "<br/>" & strindexvalue
                ElseIf drSSProfile("PROFILEID").ToString.StartsWith("PF") = False And drSSProfile("PROPERTYID").ToString.StartsWith("PR") = False Then
                    strProfileName = "Any"
                    sProperty = "Index Value"
                    Dim drSSProfileProperty() As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")
                    For Each dr As DataRow In drSSProfileProperty
                        If drSaveSearch("TYPEOFSEARCH").ToString = "1" And dr("CONDITION").ToString <> "" Then
                            Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                            If drd.Count() <> 0 Then
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                            Else
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                            End If
                        Else
                            Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                            If drd.Count() <> 0 Then
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                            Else
                                strindexvalue = strindexvalue & "<color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                            End If
                        End If
                    Next
                    str = str & "<br/><color=122,122,122>Profile:</color> " & strProfileName + "<br/>" & strindexvalue
                ElseIf drSSProfile("PROFILEID").ToString.StartsWith("PF") = False And drSSProfile("PROPERTYID").ToString.StartsWith("PR") = True Then
                    strProfileName = "Any"
                    sProperty = objDB.cmdExecuteScalar("SELECT PROPERTYNAME FROM PROPERTIES WHERE PROPERTYID = '" & drSSProfile("PROPERTYID").ToString.Replace("'", "''") & "'", False).ToString
                    Dim drSSProfileProperty() As DataRow = dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & CType(objMain.tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name & "'")
                    For Each dr As DataRow In drSSProfileProperty
                        If drSaveSearch("TYPEOFSEARCH").ToString = "1" And dr("CONDITION").ToString <> "" Then
                            Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                            If drd.Count() <> 0 Then
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                            Else
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                            End If
                        Else
                            Dim drd As DataRow() = dtDate.Select("English = '" + dr("PROPERTYVALUE").ToString.Replace("'", "''") + "'")
                            If drd.Count() <> 0 Then
                                strindexvalue = strindexvalue & "<color=0,102,255>" & dr("CONDITION").ToString & "</color><br/><color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + drd(0)("Reg_Lang").ToString + "<br/>"
                            Else
                                strindexvalue = strindexvalue & "<color=122,122,122>" & sProperty & ":</color> [" & dr("CRITERIA").ToString.ToLower & "] " + dr("PROPERTYVALUE").ToString + "<br/>"
                            End If
                        End If
                    Next
                    str = str & "<br/><color=122,122,122>Profile:</color> " & strProfileName + "<br/>" & strindexvalue
                End If
            End If
            ' The text is added to a SuperToolTip that is not attached anywhere here. What the tab
            ' shows comes from assigning the same string to its Tooltip.
            supertooltip.Items.Add(str)
            objMain.tcmain.SelectedTabPage.Tooltip = str
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLog, ex)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Handles both the toolbar button and the menu item. Both do the same thing: they call
    ''' ChangeDescGrid, and any exception it throws is logged.
    ''' </summary>
    Private Sub tbtnEditDesc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnEditDesc.ItemClick, mnuEditDesc.ItemClick

        Try

            ChangeDescGrid()
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLog, ex)
        Finally

        End Try
    End Sub

    Private Sub btnSubNewTemplate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubNewTemplate.ItemClick
        Try
            ' frmChooseFileTemplate is constructed with False here and True in the manage handler.
            ' The Using block disposes the dialog after it closes.
            Using fileTmp As New frmChooseFileTemplate(False)
            ' Only a Yes result opens a document from the dialog's tempPath. Any other result
            ' leaves things as they are.
            If fileTmp.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                OpenTemplateDocument(fileTmp.tempPath)
            End If
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLog, ex)
        Finally

        End Try
    End Sub

    Private Sub btnSubManageTemplates_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSubManageTemplates.ItemClick
        Try
            ' The dialog is constructed with True and shown modally. Its result is ignored, and
            ' the form is disposed when it closes.
            Using fileTmp As New frmChooseFileTemplate(True)
            fileTmp.ShowDialog()
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.ErrorLog, ex)
        Finally

        End Try
    End Sub
End Class
