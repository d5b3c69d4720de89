' Turns one batch of search results into rows of the search grid's table dtSearchTab, appending
' them to rows left there by earlier batches. SetGridSearch first names the DataSet's tables by
' the columns they hold and asks the user what to do when the combined count passes
' iMaxSrchResult. It then merges the security rows into dsSecurityRight and adds one grid column
' per custom property. Next it walks the FILE rows, leaves out those the user may not preview, and
' builds a folder row or a file row for each, filling property columns from PROPVALUE. Shared form
' state steers the work: blnSearchThread stops the loop, blnFromReport skips the limit prompt and
' the grid fill and trims LOCATION, and blnShowAllAnyway keeps the prompt from showing again.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Printing

Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars

Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraPrinting.Drawing
Imports DVCommon


Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


    Private Function SetGridSearch(ByVal dstemp As DataSet) As Boolean
        ' ifilecnt counts rows between memory refreshes and is shared by the folder and file
        ' branches. strpath keeps the last split IDNAMEPATH and is read only when the current
        ' row's IDNAMEPATH is not empty.
        Dim ifilecnt As Int32
        Dim strpath() As String
        Dim dr As DataRow
        Dim sFLAG As String
        Dim dt As DataTable
        Dim pdr As DataRow
        Dim deco_flag As Short
        Dim blnpropexists As Boolean = False
        Try
            ' A Nothing DataSet returns at once and leaves the grid untouched.
            If dstemp Is Nothing Then Exit Function

            Dim ism As Integer = 0
            Dim strmsg As String
            Dim dblicon As Short

            Dim j As Int32
            Dim k As Int32

            ' ArrSEIDs holds security IDs that already passed the preview check in this call, so
            ' each passing ID is checked once. IDs that fail are not stored, so they are checked
            ' again on every row that carries them.
            Dim ArrSEIDs As New ArrayList

            dt = New DataTable
            Dim primarykey(1) As DataColumn
            ' Set the security ID column as primarykey to avoid records from getting duplicated
            Try
                primarykey(0) = dt.Columns("SECURITYID")
                primarykey(1) = dt.Columns("USERID")
                dt.PrimaryKey = primarykey

            Catch ex As Exception
            End Try



            Dim k1 As Integer

            ' Tables arrive unnamed, so each is named by the columns it holds. The order of the
            ' tests matters: a table with FFID and FNAME is FILE even if it also has PROPERTYID,
            ' and PROPVALUE is chosen only when none of the earlier columns is present. Finding
            ' PROPVALUE is what turns on the property code further down.
            If dstemp.Tables.Count > 0 Then
                For k1 = 0 To dstemp.Tables.Count - 1
                    If dstemp.Tables(k1).Columns.Contains("FFID") And dstemp.Tables(k1).Columns.Contains("FNAME") Then
                        dstemp.Tables(k1).TableName = "FILE"

                    ElseIf dstemp.Tables(k1).Columns.Contains("SECURITYID") Then
                        dstemp.Tables(k1).TableName = "SECURITY"

                    ElseIf dstemp.Tables(k1).Columns.Contains("PROPERTYNAME") Then
                        dstemp.Tables(k1).TableName = "PROPERTIES"

                    ElseIf dstemp.Tables(k1).Columns.Contains("FFID") And dstemp.Tables(k1).Columns.Contains("PROPERTYID") Then
                        dstemp.Tables(k1).TableName = "PROPVALUE"
                        blnpropexists = True
                    End If
                    ' dt is reassigned on each pass, so after the loop it is the SECURITY table,
                    ' or Nothing if no table had a SECURITYID column.
                    dt = dstemp.Tables("SECURITY")
                Next k1
            End If
            ' j is how many FILE rows the loop below reads. k adds the rows already in dtSearchTab
            ' from earlier batches, so the limit applies to the grid's total.
            j = CType(dstemp.Tables("FILE"), DataTable).Rows.Count           ' Total files returned as search result
            k = dtSearchTab.Rows.Count + CType(dstemp.Tables("FILE"), DataTable).Rows.Count

            ' The limit prompt is shown only outside reports, and only until the user has once
            ' chosen to show all. The wait form is closed before the dialog opens.
            If k > iMaxSrchResult And blnFromReport = False Then
                If blnShowAllAnyway = False Then
                    objfrmSearchWaitForm.Close()
                    Dim srsltFormConfromation As New frmSearchResultConfm(k)
                    Dim result As DialogResult = srsltFormConfromation.ShowDialog()
                    ' Abort drops this whole batch and returns to refining the search, so nothing
                    ' from dstemp is added.
                    If result = DialogResult.Abort Then
                        blnabortsrch = True
                        blnSearchThread = False
                        objMain.cmdRefineSrch.PerformClick()
                        Exit Function
                    ElseIf result = DialogResult.Cancel Then
                        blnabortsrch = True
                        blnSearchThread = False
                        objMain.Invoke(ShowPanel)
                        j = iMaxSrchResult - dtSearchTab.Rows.Count
                    ElseIf result = DialogResult.OK Then
                        objMain.Invoke(ShowPanel)
                        blnShowAllAnyway = True
                        blnSearchThread = False
                    End If
                End If
            End If


            ' dsSecurityRight is built once from SecurityTableSchema and then gathers the security
            ' rows of every batch.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                Dim dtTemp As New DataTable
                dtTemp = SecurityTableSchema()
                dsSecurityRight.Merge(dtTemp)

            End If

            dsSecurityRight.Merge(dt)

            ' One column is added to dtSearchTab per property, named by PROPERTYID and captioned
            ' with PROPERTYNAME. NUMERIC maps to Double, DATE to DateTime, and TEXT, EXTERNAL,
            ' USERGROUP and STATIC to String; any other DATATYPE gets no column. Adding a column
            ' that an earlier batch already created throws a duplicate-name error, which the inner
            ' Catch swallows, so the existing column is reused.
            If blnpropexists = True Then
                For Each pdr In dstemp.Tables("PROPERTIES").Rows
                    Try
                        ' Add as many columns as many properties are there in the table
                        Select Case pdr("DATATYPE").ToString.ToUpper(Cl_En)
                            Case "NUMERIC"
                                ' Add a NUMERIC column to the datatable
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.Double"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")

                            Case "TEXT"
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.String"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")

                            Case "EXTERNAL"
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.String"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")

                            Case "USERGROUP"
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.String"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")

                            Case "STATIC"
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.String"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")

                            Case "DATE"
                                dtSearchTab.Columns.Add(pdr("PROPERTYID"), Type.GetType("System.DateTime"))
                                dtSearchTab.Columns(pdr("PROPERTYID")).Caption = pdr("PROPERTYNAME")
                        End Select
                    Catch ex As Exception

                    End Try

                Next pdr
            End If
            ' For normal searches the grid is given dtSearchTab before any row of this batch is
            ' added; the rows built below go into that same table.
            If blnFromReport = False Then
                myClsGrid.FillSearch(dtSearchTab)

            End If

            ' ism indexes FILE rows in the order they were returned; after Cancel at the limit
            ' only the first j rows are read.
            For ism = 0 To j - 1
                ' blnSearchThread True here means the search was stopped; rows added so far stay
                ' in the grid. A report's search (no wait window to stop it) starts with it True.
                If blnSearchThread = True AndAlso Not blnFromReport Then
                    blnabortsrch = True
                    Exit Function
                End If


                ' Rows the current user owns skip the rights check. For other rows, the SECURITY
                ' entries for the row's SEID are passed to FileFolderRight, and a row without
                ' PREVIEW right is left out of the grid.
                If strUserId <> dstemp.Tables("FILE").Rows(ism).Item("OWNERID") AndAlso Not ArrSEIDs.Contains(dstemp.Tables("FILE").Rows(ism).Item("SEID")) Then
                    Dim drr As DataRow() = dt.Select("SECURITYID='" & dstemp.Tables("FILE").Rows(ism)("SEID") & "'")
                    'checks search grid rights
                    If FileFolderRight(dstemp.Tables("FILE").Rows(ism)("SEID"), dstemp.Tables("FILE").Rows(ism)("OWNERID"), MainModule.RIGHT.PREVIEW, Nothing, drr) = False Then
                        Continue For
                    End If
                    ArrSEIDs.Add(dstemp.Tables("FILE").Rows(ism)("SEID"))
                End If

                ' FFID values starting with FD are folders. All other rows take the Else branch,
                ' which fills more columns.
                If dstemp.Tables("FILE").Rows(ism).Item("FFID").ToString.StartsWith("FD") Then
                    If dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").ToString <> "" Then
                        ' IDNAMEPATH is read as path>location, so for X>Y PATH becomes X and
                        ' LOCATION becomes Y.
                        strpath = dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").ToString.Split(CType(">", Char))
                    End If
                    ' ifilecnt runs from 1 to 100, and on the next row it resets to 0 and frees
                    ' memory. The refresh therefore happens once every 101 rows, counted across
                    ' both branches.
                    If ifilecnt < 100 Then
                        ifilecnt = ifilecnt + 1
                    Else
                        ifilecnt = 0
                        objDB.MemoryRefresh()
                        OptimizeMemory()
                    End If
                    ' Folder rows leave size, version and type blank and carry no page count.
                    dr = dtSearchTab.NewRow()
                    ' FNAME
                    dr.Item("NAME") = dstemp.Tables("FILE").Rows(ism).Item("FNAME")

                    dr.Item("TOKENID") = dstemp.Tables("FILE").Rows(ism).Item("TOKENID")
                    'Folder size not shown
                    dr.Item("DISPLAY SIZE") = ""

                    dr.Item("CREATED DATE") = dstemp.Tables("FILE").Rows(ism).Item("CRDATE")

                    dr.Item("MODIFIED DATE") = dstemp.Tables("FILE").Rows(ism).Item("MDDATE")

                    dr.Item("ACCESSED DATE") = dstemp.Tables("FILE").Rows(ism).Item("ACDATE")

                    'checkout
                    dr.Item("CHECK OUT") = dstemp.Tables("FILE").Rows(ism).Item("CKOUT")

                    ' out by
                    If IsDBNull(dstemp.Tables("FILE").Rows(ism).Item("CKOUT")) = False Then
                        dr.Item("OUT BY") = dstemp.Tables("FILE").Rows(ism).Item("CKNAME")
                    Else
                        dr.Item("OUT BY") = ""
                    End If

                    ' display description
                    dr.Item("DESCRIPTION") = dstemp.Tables("FILE").Rows(ism).Item("FDESC")


                    If dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").ToString <> "" Then
                        dr.Item("PATH") = strpath(0)
                        If blnFromReport = False Then
                            dr.Item("LOCATION") = strpath(1)
                        Else
                            ' For reports LOCATION drops its last "\" segment, so "A\B\C" gives
                            ' "A\B". A part with no backslash is kept whole.
                            dr.Item("LOCATION") = If(strpath(1).LastIndexOf("\") >= 0, strpath(1).Substring(0, strpath(1).LastIndexOf("\")), strpath(1))
                        End If
                    End If

                    dr.Item("VERSION") = ""
                    ' deco_flag picks the icon overlay: 0 when the item is not checked out, 1 when
                    ' the current user checked it out, and 2 when someone else did. The folder
                    ' icon key is AUM followed by ICONID.
                    deco_flag = 0
                    If dstemp.Tables("FILE").Rows(ism).Item("FFID").Substring(0, 2) = "FD" Then
                        If dstemp.Tables("FILE").Rows(ism).Item("CKOUT") Is DBNull.Value Then
                            deco_flag = 0
                        ElseIf dstemp.Tables("FILE").Rows(ism).Item("CKOUT").ToString.Trim = strUserId Then
                            deco_flag = 1
                        Else
                            deco_flag = 2
                        End If
                    End If
                    dr.Item("ICON") = GetIconIDX("AUM" & dstemp.Tables("FILE").Rows(ism).Item("ICONID"), deco_flag)

                    If dstemp.Tables("FILE").Rows(ism).Item("FFID").ToString.Substring(0, 2) = "FD" Then
                        dr.Item("TAG") = "b"
                    Else
                        dr.Item("TAG") = "C"
                    End If

                    dr.Item("TYPE") = ""
                    ' ID added for edit via right click context menu
                    dr.Item("ID") = dstemp.Tables("FILE").Rows(ism).Item("FFID")

                    dr.Item("NOTES") = dstemp.Tables("FILE").Rows(ism).Item("NOTES")
                    dr.Item("PAGECOUNT") = DBNull.Value
                    ' A missing flag image is stored as -1, so the column gets an integer instead
                    ' of DBNull.
                    If dstemp.Tables("FILE").Rows(ism).Item("FLAGIMAGE") Is DBNull.Value Then
                        dr.Item("FLAGICON") = -1
                    Else
                        dr.Item("FLAGICON") = CInt(dstemp.Tables("FILE").Rows(ism).Item("FLAGIMAGE"))
                    End If
                    dr.Item("OWNER") = dstemp.Tables("FILE").Rows(ism).Item("ONAME")
                    dr.Item("OWNERID") = dstemp.Tables("FILE").Rows(ism).Item("OWNERID")
                    dr.Item("VERSIONNOTES") = dstemp.Tables("FILE").Rows(ism).Item("VERSIONNOTE")

                    dr.Item("PROFID") = dstemp.Tables("FILE").Rows(ism).Item("PROFID")
                    dr.Item("SEID") = dstemp.Tables("FILE").Rows(ism).Item("SEID")
                    dr.Item("SECTIONNAME") = dstemp.Tables("FILE").Rows(ism).Item("SECTIONNAME")
                    dr.Item("SECTIONID") = dstemp.Tables("FILE").Rows(ism).Item("SECTIONID")

                    dr.Item("PREV") = ""
                    dr.Item("NEXT") = ""
                    dr.Item("PAGENO") = System.String.Empty
                    ' A missing DOCUMENTTYPE is stored as 0.
                    dr.Item("DOCTYPE") = IIf(dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE") Is DBNull.Value, 0, dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE"))
                    dr.Item("WFINSTANCEID") = dstemp.Tables("FILE").Rows(ism).Item("WFINSTANCEID")
                    dr.Item("FLAGNAME") = dstemp.Tables("FILE").Rows(ism).Item("FLGNAME")
                    dr.Item("DOCUMENTID") = dstemp.Tables("FILE").Rows(ism).Item("DOCID")
                    ' Each PROPVALUE row whose FFID matches this row fills the column named by its
                    ' PROPERTYID. FFID is compared as text.
                    If blnpropexists = True Then
                        ' add property code


                        For Each proprow1 As DataRow In (From N In dstemp.Tables("PROPVALUE") Where N.Item("FFID").ToString = dstemp.Tables("FILE").Rows(ism).Item("FFID") Select N)

                            ' The first value for a property fills the empty cell. Blank values
                            ' become DBNull, and other non-date values are assigned as they are
                            ' and converted to the column's type by the DataRow.
                            If dr(proprow1("PROPERTYID")) Is DBNull.Value Then
                                If dtSearchTab.Columns(proprow1("PROPERTYID")).DataType.ToString = "System.DateTime" Then
                                    If proprow1("PROPERTYVALUE").ToString.Trim = "" Then
                                        dr(proprow1("PROPERTYID")) = DBNull.Value
                                    Else
                                        ' Dates are read as month/day/year: the third part of the
                                        ' split is the year, the first part the month and the
                                        ' second part the day.
                                        Dim sdate() As String = proprow1("PROPERTYVALUE").ToString.Split("/")
                                        Dim gooddate As Date
                                        gooddate = New Date(sdate(2), sdate(0), sdate(1))
                                        dr(proprow1("PROPERTYID")) = gooddate
                                    End If

                                Else
                                    dr.Item(proprow1("PROPERTYID")) = IIf(proprow1("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, proprow1("PROPERTYVALUE"))
                                End If
                            Else
                                ' A later value for the same property is comma-joined only in
                                ' String columns. A then B gives A,B, and a blank later value
                                ' gives A followed by a trailing comma. Numeric and date columns
                                ' keep the first value.
                                If dtSearchTab.Columns(proprow1("PROPERTYID")).DataType.ToString = "System.String" Then
                                    dr.Item(proprow1("PROPERTYID")) = dr(proprow1("PROPERTYID")) + "," + IIf(proprow1("PROPERTYVALUE").ToString.Trim = "", "", proprow1("PROPERTYVALUE"))
                                End If
                            End If
                        Next

                    End If
                    dtSearchTab.Rows.Add(dr)
                    ' DoEvents after each folder row lets pending window messages run between
                    ' rows, so a stop can be seen by the check at the top of the loop.
                    Application.DoEvents()
                Else
                    ' If file Found 

                    If dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").ToString <> "" Then
                        strpath = dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").Split(">")
                    End If
                    If ifilecnt < 100 Then
                        ifilecnt = ifilecnt + 1
                    Else
                        ifilecnt = 0
                        objDB.MemoryRefresh()
                        OptimizeMemory()
                    End If


                    dr = dtSearchTab.NewRow()

                    ' FNAME
                    dr("NAME") = dstemp.Tables("FILE").Rows(ism).Item("FNAME")

                    dr("TOKENID") = dstemp.Tables("FILE").Rows(ism).Item("TOKENID")

                    ' display size
                    strmsg = Format(CInt(Val(dstemp.Tables("FILE").Rows(ism).Item("FSIZE")) / 1024), "####").ToString & " KB"
                    If strmsg < "1 KB" Then
                        dr("DISPLAY SIZE") = "1 KB"
                    Else
                        dr("DISPLAY SIZE") = strmsg
                    End If

                    dr("CREATED DATE") = dstemp.Tables("FILE").Rows(ism).Item("CRDATE")

                    dr("MODIFIED DATE") = dstemp.Tables("FILE").Rows(ism).Item("MDDATE")

                    dr("ACCESSED DATE") = dstemp.Tables("FILE").Rows(ism).Item("ACDATE")

                    'checkout
                    dr("CHECK OUT") = dstemp.Tables("FILE").Rows(ism).Item("CKOUT")

                    ' out by
                    If IsDBNull(dstemp.Tables("FILE").Rows(ism).Item("CKOUT")) = False Then
                        dr("OUT BY") = dstemp.Tables("FILE").Rows(ism).Item("CKNAME")
                    Else
                        dr("OUT BY") = ""
                    End If

                    ' display description
                    dr("DESCRIPTION") = dstemp.Tables("FILE").Rows(ism).Item("FDESC")


                    ' Get path in the desired format

                    If dstemp.Tables("FILE").Rows(ism).Item("IDNAMEPATH").ToString <> "" Then
                        dr("PATH") = strpath(0)
                        If blnFromReport = False Then
                            dr("LOCATION") = strpath(1)
                        Else
                            dr("LOCATION") = If(strpath(1).LastIndexOf("\") >= 0, strpath(1).Substring(0, strpath(1).LastIndexOf("\")), strpath(1))
                        End If
                    End If

                    ' A version number is shown only when there is more than one version.
                    If dstemp.Tables("FILE").Rows(ism).Item("VERSIONS") > 1 Then
                        dr("VERSION") = dstemp.Tables("FILE").Rows(ism).Item("VERSIONS")
                    Else
                        dr("VERSION") = ""
                    End If

                    sFLAG = dstemp.Tables("FILE").Rows(ism).Item("FNAME")

                    dblicon = 0

                    Dim flname As String
                    Dim link_flg As Boolean = False
                    ' For shortcuts, the extension under .LNK is used and link_flg is set, so
                    ' REPORT.PDF.LNK gives .PDF. The name is upper-cased first, so EXTENSION is
                    ' stored in capitals.
                    flname = Path.GetExtension(sFLAG.ToUpper(Cl_En))
                    If flname = ".LNK" Then
                        flname = Path.GetExtension((Path.GetFileNameWithoutExtension(sFLAG.ToUpper(Cl_En))))
                        link_flg = True
                    End If

                    dr("EXTENSION") = flname
                    If dstemp.Tables("FILE").Rows(ism).Item("CKOUT") Is DBNull.Value = True Then
                        dblicon = 0
                    ElseIf dstemp.Tables("FILE").Rows(ism).Item("CKOUT") = strUserId Then
                        dblicon = 1
                    Else
                        dblicon = 2
                    End If
                    ' The file icon is chosen from the extension, the same checkout code as for
                    ' folders, the document type (0 when empty) and the shortcut flag.
                    dr("ICON") = GetIconIDX(flname, dblicon, IIf(dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE").ToString = "", 0, dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE").ToString), link_flg)
                    dr("TYPE") = ""

                    If dstemp.Tables("FILE").Rows(ism).Item("FSIZE").ToString <> "" Then
                        ' SIZE holds the raw byte count; DISPLAY SIZE is only text.
                        dr("SIZE") = CLng(dstemp.Tables("FILE").Rows(ism).Item("FSIZE"))
                    End If
                    If dstemp.Tables("FILE").Rows(ism).Item("FFID").ToString.Substring(0, 2) = "FD" Then
                        dr("TAG") = "b"
                    Else
                        dr("TAG") = "c"
                    End If
                    dr("ID") = dstemp.Tables("FILE").Rows(ism).Item("FFID")

                    ' Only file rows carry THUMBNAIL, LINKTO, OCR_FLAG and the series columns;
                    ' folder rows leave them at the column default.
                    dr("THUMBNAIL") = DBNull.Value
                    dr("LINKTO") = dstemp.Tables("FILE").Rows(ism).Item("LINKTO")

                    ' PAGECOUNT is DBNull when the count is missing or 0. The paging block below
                    ' sets it again with the same value for any other count.
                    If IsDBNull(dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS")) Then
                        dr("PAGECOUNT") = DBNull.Value
                    Else
                        dr("PAGECOUNT") = IIf(dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS") = 0, DBNull.Value, dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS"))
                    End If

                    If dstemp.Tables("FILE").Rows(ism).Item("FLAGIMAGE") Is DBNull.Value Then
                        dr("FLAGICON") = -1
                    Else
                        dr("FLAGICON") = CInt(dstemp.Tables("FILE").Rows(ism).Item("FLAGIMAGE"))
                    End If

                    If Not dstemp.Tables("FILE").Rows(ism).Item("NOTES") Is Nothing Then
                        dr("NOTES") = dstemp.Tables("FILE").Rows(ism).Item("NOTES")
                    Else
                        dr("NOTES") = ""
                    End If


                    dr("OWNER") = dstemp.Tables("FILE").Rows(ism).Item("ONAME")
                    dr("OWNERID") = dstemp.Tables("FILE").Rows(ism).Item("OWNERID")
                    dr("VERSIONNOTES") = dstemp.Tables("FILE").Rows(ism).Item("VERSIONNOTE")

                    dr("PROFID") = dstemp.Tables("FILE").Rows(ism).Item("PROFID")

                    dr("SECTIONNAME") = dstemp.Tables("FILE").Rows(ism).Item("SECTIONNAME")
                    dr("SECTIONID") = dstemp.Tables("FILE").Rows(ism).Item("SECTIONID")
                    dr("SEID") = dstemp.Tables("FILE").Rows(ism).Item("SEID")
                    dr("OCR_FLAG") = dstemp.Tables("FILE").Rows(ism).Item("OCR_FLAG")
                    dr("DOCTYPE") = IIf(dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE") Is DBNull.Value, 0, dstemp.Tables("FILE").Rows(ism).Item("DOCUMENTTYPE"))
                    dr("WFINSTANCEID") = dstemp.Tables("FILE").Rows(ism).Item("WFINSTANCEID")
                    dr("FLAGNAME") = dstemp.Tables("FILE").Rows(ism).Item("FLGNAME")
                    dr("DOCUMENTID") = dstemp.Tables("FILE").Rows(ism).Item("DOCID")
                    dr("SERIESID") = dstemp.Tables("FILE").Rows(ism).Item("SERIESID")
                    dr("SERIESNAME") = dstemp.Tables("FILE").Rows(ism).Item("SERIESNAME")
                    ' Document Paging of Files
                    If Not IsDBNull(dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS")) AndAlso dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS").ToString <> "0" AndAlso dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS").ToString <> "1" Then
                        dr("PAGECOUNT") = dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS")
                        dr("PAGENO") = My.Resources.Page_cap + " 1/" & dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS")
                    Else
                        If dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS").ToString = "1" Then
                            dr("PAGECOUNT") = dstemp.Tables("FILE").Rows(ism).Item("PAGECOUNTS")
                        End If
                        dr("PREV") = ""
                        dr("NEXT") = ""
                        dr("PAGENO") = ""

                    End If
                    If blnpropexists = True Then
                        ' add property code


                        For Each proprow1 As DataRow In (From N In dstemp.Tables("PROPVALUE") Where N.Item("FFID").ToString = dstemp.Tables("FILE").Rows(ism).Item("FFID") Select N)

                            If dr(proprow1("PROPERTYID")) Is DBNull.Value Then
                                If dtSearchTab.Columns(proprow1("PROPERTYID")).DataType.ToString = "System.DateTime" Then
                                    If proprow1("PROPERTYVALUE").ToString.Trim = "" Then
                                        dr(proprow1("PROPERTYID")) = DBNull.Value
                                    Else
                                        Dim sdate() As String = proprow1("PROPERTYVALUE").ToString.Split("/")
                                        Dim gooddate As Date
                                        gooddate = New Date(sdate(2), sdate(0), sdate(1))
                                        dr(proprow1("PROPERTYID")) = gooddate
                                    End If

                                Else
                                    dr.Item(proprow1("PROPERTYID")) = IIf(proprow1("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, proprow1("PROPERTYVALUE"))
                                End If
                            Else
                                If dtSearchTab.Columns(proprow1("PROPERTYID")).DataType.ToString = "System.String" Then
                                    dr.Item(proprow1("PROPERTYID")) = dr(proprow1("PROPERTYID")) + "," + IIf(proprow1("PROPERTYVALUE").ToString.Trim = "", "", proprow1("PROPERTYVALUE"))
                                End If
                            End If
                        Next


                    End If

                    dtSearchTab.Rows.Add(dr)

                    ' The status bar total and DoEvents run when the loop index is a multiple of
                    ' 50 (0, 50, 100 and so on), counted over all FILE rows. An index that lands
                    ' on a folder or on a skipped row passes without an update. The total includes
                    ' rows from earlier batches.
                    If ism Mod 50 = 0 Then
                        objMain.barStaticTotal.Caption = "Total Files: " & CStr(dtSearchTab.Rows.Count)
                        Application.DoEvents()
                    End If

                End If

            Next
            ' A finished loop disposes the batch and frees memory once more; the early exits above
            ' return before reaching this point.
            dstemp.Dispose()

            objDB.MemoryRefresh()
            OptimizeMemory()

        Catch ex As Exception
            ' Any error in a row stops the whole batch. Rows added so far remain, the error is
            ' logged, and it is shown to the user only when show_error is set.
            Call WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function


End Class
