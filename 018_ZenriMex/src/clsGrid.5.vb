' Loads one folder's contents into the explorer grid for a tree node. After a rights and existence
' check, the FILLFOLDERFILES stored procedure returns the item rows, the security rows, the
' sections and, optionally, property column definitions and values. Named sections become tabs in
' a new child tab control, whose first All tab hosts gdExplorer. The security rows are merged into
' the shared dsSecurityRight. Each item row the user owns or may list becomes a row of the
' GridTable layout, with icons, size text, thumbnails, page labels and property cells. The
' finished table then replaces everything in dsMaster, is bound to gdExplorer and published as
' objMain.ActiveTable, with the active view chosen by blnthumbnail.
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DVCommon.ModMain
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.Utils.Win.Hook
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ComboBoxEdit
Partial Public Class clsGrid
    Implements IDisposable

    ''' <summary>
    ''' Rebuilds the grid for the folder behind node. mode is sent to the procedure as INTID, and
    ''' values 10 to 14 also fill the LOCATION column. Errors are logged and shown only when
    ''' show_error is set. Nothing is rethrown to the caller.
    ''' </summary>
    Private Sub FillFoldersFiles(ByVal node As TreeListNode, Optional ByVal mode As Short = 3)
        'handles the filetype column icons properly as file folders are added to grid subsequently
        'added grid column order
        'added columns to maintain doctype,pages and thumbnail for multipage
        Dim rowind As New ArrayList
        ' Checkout state passed to GetIconIDX: 0 when CHECK OUT is null, 1 when the item is
        ' checked out to the current user, 2 when anyone else holds it.
        Dim Icoidx As Integer
        Dim dtable As DataTable
        Dim dtSecurity1 As DataTable
        Dim strDateCell() As String
        Dim foldername As String
        Dim filenoext As String
        Dim currViewPortRow As String
        Dim fields As ArrayList
        Dim values As ArrayList
        ' Holds the SEID values that already passed the list-right check for a non-owner. Later
        ' rows with the same SEID are accepted without another security lookup.
        Dim strFileFoldersList As New ArrayList
        Dim folderPath As String
        Dim counter As Integer
        Dim blnPass As Boolean
        ' Becomes True only when the procedure returns a fifth table of property values.
        Dim blnPropertiesFound As Boolean = False
        Dim cls_Dbop As clsSQLDBOperation = Nothing
        Dim newRow As DataRow

        Try
            ' Created before anything else can fail, so the Finally block can always close its
            ' connection once it exists.
            cls_Dbop = New clsSQLDBOperation(connectionString)
            ' This table is bound to the grid at the end even when the rights or existence check
            ' below fails. In that case the grid shows whatever GridTable returned, with no folder
            ' rows added.
            dtable = GridTable()

            ' Nodes whose Tag starts with MW skip both checks. Any other node needs LIST right on
            ' the last segment of its PATH (message A49 if missing) and must exist (message A44
            ' otherwise).
            If Not node.Tag.ToString.StartsWith("MW") AndAlso Not FileFolderRight(Path.GetFileName(node("PATH").ToString), RIGHT.LIST, Nothing) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf IsFileFolderExist(Path.GetFileName(node("PATH"))) OrElse node.Tag.ToString.StartsWith("MW") Then

                ' fields and values are parallel lists paired by position: INTID gets mode, FID
                ' the folder id, UID the user, VIEW the thumbnail flag, and STARTNO and ENDNO are
                ' null.
                fields = New ArrayList
                fields.Add("INTID")
                fields.Add("FID")
                fields.Add("UID")
                fields.Add("VIEW")
                fields.Add("STARTNO")
                fields.Add("ENDNO")

                values = New ArrayList
                values.Add(mode)
                ' DR nodes send their PATH as the folder id, and all other nodes send their Tag.
                ' The same value is later written to FOLDERHEADERID on every row.
                If node.Tag.ToString.StartsWith("DR") Then
                    folderPath = node("PATH")
                Else
                    folderPath = node.Tag
                End If
                values.Add(folderPath)
                values.Add(strUserId)
                values.Add(blnthumbnail)
                values.Add(DBNull.Value)
                values.Add(DBNull.Value)

                'populates dataset 
                dsFile = New DataSet

                ' The result tables are used by position. Table 0 holds items, 1 security, 2
                ' sections, and optionally 3 property columns and 4 property values. If fewer than
                ' three tables come back, the renames below throw into the outer Catch, and the
                ' grid is not rebound.
                dsFile = cls_Dbop.storeProcedureDataset("FILLFOLDERFILES", fields, values, Nothing, Nothing, Nothing, Nothing)

                dtSecurity1 = New DataTable
                dsFile.Tables(1).TableName = "SECURITY"
                dtSecurity1 = dsFile.Tables("SECURITY")

                Try
                    ' Keys security rows on SECURITYID plus USERID. If setting the key throws, for
                    ' example on duplicate pairs, the error is swallowed and the table stays
                    ' without a key.
                    dtSecurity1.PrimaryKey = New DataColumn() {dtSecurity1.Columns("SECURITYID"), dtSecurity1.Columns("USERID")}
                Catch ex As Exception

                End Try
                dsFile.Tables(2).TableName = "FOLDERSECTION"
                Dim UserType As New ArrayList

                'rearranges and aligns dataset according to sections
                If dsFile.Tables.Contains("TABLE3") = True Then
                    dsFile.Tables(3).TableName = "PROPCOLUMN"
                    Dim currentRow As DataRow
                    For Each currentRow In dsFile.Tables("PROPCOLUMN").Rows
                        Try
                            ' Each PROPCOLUMN row adds one grid column named by PROPERTYID and
                            ' captioned with PROPERTYNAME. NUMERIC maps to Double, DATE to
                            ' DateTime, and TEXT, EXTERNAL, USERGROUP and STATIC to String. Any
                            ' other type adds nothing. A PROPERTYID that already exists as a
                            ' column throws, and that definition is skipped.
                            Select Case currentRow("DATATYPE").ToString.ToUpper(Cl_En)
                                Case "NUMERIC"
                                    dtable.Columns.Add(CType(currentRow("PROPERTYID"), String), Type.GetType("System.Double"))
                                    dtable.Columns.Item(currentRow("PROPERTYID")).Caption = currentRow("PROPERTYNAME")

                                Case "TEXT", "EXTERNAL", "USERGROUP"
                                    dtable.Columns.Add(CType(currentRow("PROPERTYID"), String), Type.GetType("System.String"))
                                    dtable.Columns.Item(currentRow("PROPERTYID")).Caption = currentRow("PROPERTYNAME")
                                Case "STATIC"
                                    dtable.Columns.Add(CType(currentRow("PROPERTYID"), String), Type.GetType("System.String"))
                                    dtable.Columns.Item(currentRow("PROPERTYID")).Caption = currentRow("PROPERTYNAME")
                                Case "DATE"
                                    dtable.Columns.Add(CType(currentRow("PROPERTYID"), String), Type.GetType("System.DateTime"))
                                    dtable.Columns.Item(currentRow("PROPERTYID")).Caption = currentRow("PROPERTYNAME")
                            End Select
                        Catch ex As Exception

                        End Try
                    Next
                End If
                If dsFile.Tables.Contains("TABLE4") = True Then
                    dsFile.Tables(4).TableName = "PROPDATA"
                    blnPropertiesFound = True
                End If
                Dim tblSection As DataTable
                tblSection = dsFile.Tables("FOLDERSECTION")
                counter = 0
                Dim drSec As DataRow
                ' Only sections with a non-empty name get a tab. counter makes the first such
                ' section also create the child tab control and the All tab. With no named
                ' sections, no tab control is created and gdExplorer is not moved.
                For Each drSec In tblSection.Rows
                    Dim seName As String
                    seName = IIf(drSec("SECTIONNAME") Is DBNull.Value, "", drSec("SECTIONNAME").ToString)
                    Dim seid As String
                    seid = IIf(drSec("SECTIONID") Is DBNull.Value, "", drSec("SECTIONID").ToString)
                    If seName <> "" Then
                        If counter = 0 Then
                            ' A new tab control is built on each call that has named sections. It
                            ' is added to the currently selected main tab page, and
                            ' objMain.tcChild then points to it.
                            objMain.tcChild = New XtraTabControl
                            objMain.tcChild.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.True
                            objMain.tcChild.LookAndFeel.UseDefaultLookAndFeel = False
                            objMain.tcChild.Name = "tcchild"
                            objMain.tcChild.Dock = DockStyle.Fill
                            objMain.tcChild.Visible = True
                            objMain.tcChild.BringToFront()
                            ' This later assignment overrides the True set above, so headers use
                            ' the fixed TabPageWidth of 110.
                            objMain.tcChild.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.False
                            objMain.tcChild.TabPageWidth = 110
                            objMain.tcChild.AppearancePage.Header.Font = New Font("Comic Sans MS", CType(9.25, Single), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                            objMain.tcChild.AppearancePage.Header.Options.UseFont = True
                            objMain.tcChild.AllowDrop = True
                            objMain.tcmain.SelectedTabPage.Controls.Add(objMain.tcChild)

                            'create "All" tabpage 

                            Dim pageAll As New XtraTabPage
                            pageAll.Name = My.Resources.clsGrid_Section_All
                            pageAll.Text = My.Resources.clsGrid_Section_All
                            ' The All tab keeps an empty Tag, while section tabs carry their
                            ' SECTIONID in Tag, which tells the two kinds apart.
                            pageAll.Tag = ""
                            pageAll.Tooltip = My.Resources.clsGrid_Section_All
                            pageAll.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                            pageAll.Appearance.Header.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
                            pageAll.Appearance.Header.BorderColor = Color.FromArgb(-2894893)
                            pageAll.Appearance.Header.BackColor = Color.FromArgb(-2894893)

                            ' gdExplorer is re-parented into the All tab, so the grid is visible
                            ' only through this tab once sections exist.
                            pageAll.Controls.Add(gdExplorer)

                            objMain.tcChild.TabPages.Add(pageAll)
                        End If

                        Dim page As New XtraTabPage
                        page.Name = seName
                        page.Tag = seid 'Added to maintain id of sections
                        page.Tooltip = seName
                        page.Appearance.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        page.Appearance.Header.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
                        page.Text = seName.Replace("&", "&&") 'Added condition to handle the single & case

                        ' SECCOLOR is read as a packed ARGB integer. A null or non-numeric value
                        ' throws out of this loop to the method's outer Catch, which skips all row
                        ' loading and binding.
                        page.Appearance.Header.BorderColor = Color.FromArgb(CType(drSec("SECCOLOR"), Integer))
                        page.Appearance.Header.BackColor = Color.FromArgb(CType(drSec("SECCOLOR"), Integer))

                        objMain.tcChild.TabPages.Add(page)

                        counter += 1

                    End If
                Next

                'adds foldersecurity to security dataset for rights fetching
                If dsSecurityRight Is Nothing Then
                    ' dsSecurityRight is kept across calls. It is created once with the
                    ' SecurityTableSchema layout, and every folder load merges its own security
                    ' rows into it.
                    dsSecurityRight = New DataSet
                    Dim dtsecurity2 As New DataTable
                    dtsecurity2 = SecurityTableSchema()
                    dsSecurityRight.Merge(dtsecurity2)
                End If

                dsSecurityRight.Merge(dtSecurity1)

                ' An exception in one row skips that row, and the remaining rows are still
                ' processed.
                Try
                    For i As Integer = 0 To dsFile.Tables(0).Rows.Count - 1
                      Try
                        ' Rows owned by the current user skip the security check. For other rows,
                        ' the first row with a given SEID is checked for LIST right against that
                        ' SEID's security rows. A pass caches the SEID, and a fail skips the row.
                        ' A failing SEID is not cached, so every row carrying it is checked again.
                        If (strUserId <> dsFile.Tables(0).Rows(i).Item("OWNERID")) Then
                            If Not (strFileFoldersList.Contains(dsFile.Tables(0).Rows(i).Item("SEID"))) Then

                                Dim selectedRowsFolderSecurty() As DataRow
                                'gets rights for folder and checks for list rights of file under that folder
                                selectedRowsFolderSecurty = dtSecurity1.Select("SECURITYID='" & dsFile.Tables(0).Rows(i).Item("SEID") & "'")

                                If FileFolderRight(dsFile.Tables(0).Rows(i).Item("SEID"), dsFile.Tables(0).Rows(i).Item("OWNERID"), RIGHT.LIST, Nothing, selectedRowsFolderSecurty) = False Then
                                    Continue For
                                Else
                                    strFileFoldersList.Add(dsFile.Tables(0).Rows(i).Item("SEID")) 'maintains list records of ids added to security table
                                End If
                            End If
                        End If

                        'populate rows
                        newRow = dtable.NewRow

                        newRow.Item("NAME") = dsFile.Tables(0).Rows(i).Item("FNAME")
                        newRow.Item("DESCRIPTION") = dsFile.Tables(0).Rows(i).Item("FDESC")
                        newRow.Item("CREATED DATE") = dsFile.Tables(0).Rows(i).Item("CRDATE")
                        newRow.Item("MODIFIED DATE") = dsFile.Tables(0).Rows(i).Item("MDDATE")
                        newRow.Item("ACCESSED DATE") = dsFile.Tables(0).Rows(i).Item("ACDATE")
                        newRow.Item("ID") = dsFile.Tables(0).Rows(i).Item("FFID")
                        newRow.Item("CHECK OUT") = dsFile.Tables(0).Rows(i).Item("CKOUT")
                        ' Checkout values starting with CO are resolved to a user name through
                        ' RTNCOUSERLIST, and a scalar result of "-1" leaves OUT BY null. Any other
                        ' checkout value takes its name straight from CKNAME.
                        If (dsFile.Tables(0).Rows(i).Item("CKOUT").ToString.StartsWith("CO")) Then
                            Dim strchkoutuname As String
                            strchkoutuname = cls_Dbop.cmdExecuteScalar("SELECT COUSERNAME FROM RTNCOUSERLIST WHERE COUSERID='" & dsFile.Tables(0).Rows(i).Item("CKOUT").ToString().Replace("'", "''") & "'", False)
                            newRow.Item("OUT BY") = IIf(strchkoutuname = "-1", DBNull.Value, strchkoutuname)
                        Else
                            newRow.Item("OUT BY") = dsFile.Tables(0).Rows(i).Item("CKNAME")
                        End If

                        newRow.Item("TOKENID") = dsFile.Tables(0).Rows(i).Item("TOKENID")
                        newRow.Item("SECTIONNAME") = dsFile.Tables(0).Rows(i).Item("SECTIONNAME")
                        newRow.Item("SECTIONID") = dsFile.Tables(0).Rows(i).Item("SECTIONID")

                        ' Every row records the folder id that was sent to the procedure, not the
                        ' row's own id.
                        newRow.Item("FOLDERHEADERID") = folderPath

                        newRow.Item("SEID") = dsFile.Tables(0).Rows(i).Item("SEID")
                        newRow.Item("OWNERID") = dsFile.Tables(0).Rows(i).Item("OWNERID")
                        ' A null DOCTYPE is stored as 0, and a null FLAGIMAGE as flag index -1.
                        newRow.Item("DOCTYPE") = IIf(dsFile.Tables(0).Rows(i).Item("DOCTYPE") Is DBNull.Value, 0, dsFile.Tables(0).Rows(i).Item("DOCTYPE"))
                        Dim intfg As Integer = -1
                        intfg = CType(IIf(dsFile.Tables(0).Rows(i).Item("FLAGIMAGE") Is DBNull.Value, -1, dsFile.Tables(0).Rows(i).Item("FLAGIMAGE")), Integer)
                        newRow.Item("FLAGICON") = intfg
                        newRow.Item("FLAGNAME") = dsFile.Tables(0).Rows(i).Item("FLGNAME")

                        If (blnPropertiesFound) Then

                            Dim selectedRows As DataRow
                            'LINQ query
                            For Each selectedRows In From N In dsFile.Tables("PROPDATA")
                                                      Where N("ROWNO") = IIf(blnthumbnail, i, i + 1) Select N

                                Try
                                    ' The first value for a property fills the cell. Later values
                                    ' for a String column are appended with a comma: "A" then "B"
                                    ' gives "A,B", and an empty later value still adds a trailing
                                    ' comma. Later values for non-string columns are ignored.
                                    If newRow.Item(selectedRows("PROPERTYID")) Is DBNull.Value Then

                                        If dtable.Columns.Item(selectedRows("PROPERTYID")).DataType.ToString = "System.DateTime" Then
                                            If (selectedRows("PROPERTYVALUE").ToString.Trim = "") Then
                                                newRow.Item(selectedRows("PROPERTYID")) = DBNull.Value
                                            Else
                                                ' Date text is read as month/day/year, and the year
                                                ' part keeps only its first four characters. So
                                                ' "3/15/2021 10:00" splits into "3", "15" and "2021
                                                ' 10:00", giving 15 March 2021. Fewer than three
                                                ' parts or non-numeric parts throw into the Catch
                                                ' below, leaving the cell unchanged.
                                                strDateCell = selectedRows("PROPERTYVALUE").ToString.Split("/"c)

                                                Dim strYear As String = strDateCell(2)
                                                If (strDateCell(2).Length >= 4) Then
                                                    strYear = strDateCell(2).Substring(0, 4)
                                                End If
                                                Dim CompleteDate As New Date(strYear, strDateCell(0), strDateCell(1))
                                                newRow.Item(selectedRows("PROPERTYID")) = CompleteDate
                                            End If
                                        Else
                                            ' Blank text is stored as null rather than an empty
                                            ' string.
                                            newRow.Item(selectedRows("PROPERTYID")) = IIf(selectedRows("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, selectedRows("PROPERTYVALUE"))
                                        End If

                                    Else
                                        If dtable.Columns.Item(selectedRows("PROPERTYID")).DataType.ToString = "System.String" Then
                                            newRow.Item(selectedRows("PROPERTYID")) = newRow.Item(selectedRows("PROPERTYID")) + "," + IIf(selectedRows("PROPERTYVALUE").ToString.Trim = "", "", selectedRows("PROPERTYVALUE"))
                                        End If
                                    End If

                                Catch ex As Exception
                                    WriteLogError(LogLocation.Client, ex)
                                    If (show_error) Then
                                        MsgBox(ex.ToString)
                                    End If
                                End Try
                            Next

                        End If

                        'condition for populating only file or folder data
                        If newRow.Item("ID").ToString.StartsWith("FD") Then
                            'For FolderType
                            newRow.Item("TAG") = "b"
                            ' With thumbnails on, a folder shows the image list entry found for
                            ' its ICONID with the AUM prefix.
                            If (blnthumbnail) Then
                                newRow.Item("THUMBNAIL") = objMain.imglstmain.Images(GetIconIDX("AUM" & dsFile.Tables(0).Rows(i).Item("ICONID")))
                            End If

                            ' A folder's PATH is the parent PATH plus its ID, e.g. parent "P" and
                            ' ID "FD7" give "P\FD7".
                            newRow.Item("PATH") = node("PATH") & "\" & newRow.Item("ID")

                            If (newRow.Item("CHECK OUT") Is DBNull.Value) Then
                                Icoidx = 0
                            ElseIf (newRow.Item("CHECK OUT") = strUserId) Then
                                Icoidx = 1
                            Else
                                Icoidx = 2
                            End If
                            ' Folders always pass doc type 0 and False to GetIconIDX, so only the
                            ' icon id and checkout state vary.
                            newRow.Item("ICON") = GetIconIDX("AUM" & dsFile.Tables(0).Rows(i).Item("ICONID"), Icoidx, 0, False)

                            ' Folders have no paging, so the paging cells are blanked.
                            newRow.Item("PREV") = ""
                            newRow.Item("NEXT") = ""
                            newRow.Item("PAGENO") = ""
                            newRow.Item("NOTES") = dsFile.Tables(0).Rows(i).Item("NOTES")
                        Else
                            'for file type
                            newRow.Item("TAG") = "c"
                            ' Val reads the leading number of FSIZE and gives 0 when there is
                            ' none.
                            newRow.Item("SIZE") = Val(dsFile.Tables(0).Rows(i).Item("FSIZE"))

                            'Populate the display size
                            currViewPortRow = dsFile.Tables(0).Rows(i).Item("FSIZE").ToString
                            ' Bytes are divided by 1024 and rounded by CInt, which rounds halves
                            ' to even. 1536 bytes gives 2 KB, 2560 bytes gives 2 KB, and 512 bytes
                            ' or fewer gives 0, which is shown as 1 KB.
                            Dim intSize As Integer = CInt(Val(currViewPortRow) / 1024)
                            currViewPortRow = intSize.ToString & " KB"
                            If currViewPortRow = "0 KB" Then
                                newRow.Item("DISPLAY SIZE") = "1 KB"
                            Else
                                newRow.Item("DISPLAY SIZE") = currViewPortRow
                            End If


                            'gets the file extension
                            foldername = dsFile.Tables(0).Rows(i).Item("FNAME")
                            Icoidx = 0 'initializes with zero value ( for boolean  type)

                            blnPass = False

                            Try
                                ' The name is upper-cased first, so "report.pdf" gives ".PDF". If
                                ' GetExtension throws, the extension falls back to empty and the
                                ' name is logged.
                                filenoext = Path.GetExtension(foldername.ToUpper(Cl_En))
                            Catch ex As Exception
                                filenoext = ""
                                WriteLog("FileName:" + foldername)
                                WriteLog(ex.ToString)
                                If (show_error) Then
                                    MsgBox(ex.ToString)
                                End If
                            End Try

                            ' EXTENSION keeps the outer extension even for shortcuts; only the
                            ' icon lookup below uses the inner one.
                            newRow.Item("EXTENSION") = filenoext

                            'for lnk file get the original extension of LNK
                            If filenoext = ".LNK" Then

                                Try
                                    ' For shortcuts, the extension before .LNK is used, e.g.
                                    ' "A.DOCX.LNK" gives ".DOCX". blnPass is then set and handed
                                    ' to GetIconIDX.
                                    filenoext = Path.GetExtension(Path.GetFileNameWithoutExtension(foldername.ToUpper(Cl_En)))
                                Catch ex As Exception
                                    filenoext = ""
                                    WriteLog("FileName:" + foldername)
                                    WriteLog(ex.ToString)
                                    If (show_error) Then
                                        MsgBox(ex.ToString)
                                    End If
                                End Try
                                blnPass = True
                            End If

                            If (newRow.Item("CHECK OUT") Is DBNull.Value) Then
                                Icoidx = 0
                            ElseIf (newRow.Item("CHECK OUT") = strUserId) Then
                                Icoidx = 1
                            Else
                                Icoidx = 2
                            End If

                            ' The file icon depends on the extension, the checkout state, DOCTYPE
                            ' (0 when empty) and the shortcut flag.
                            newRow.Item("ICON") = GetIconIDX(filenoext, Icoidx, IIf(dsFile.Tables(0).Rows(i).Item("DOCTYPE").ToString() = "", 0, dsFile.Tables(0).Rows(i).Item("DOCTYPE")), blnPass)
                            ' File paths use FFID, while folder paths above use the copied ID
                            ' column.
                            newRow.Item("PATH") = node("PATH") & "\" & dsFile.Tables(0).Rows(i).Item("FFID")
                            ' A version count of 1 or less shows a single space instead of a
                            ' number.
                            newRow.Item("VERSION") = IIf(dsFile.Tables(0).Rows(i).Item("VERSIONS") <= 1, " ", dsFile.Tables(0).Rows(i).Item("VERSIONS"))
                            newRow.Item("NOTES") = dsFile.Tables(0).Rows(i).Item("NOTES")
                            newRow.Item("LINKTO") = dsFile.Tables(0).Rows(i).Item("LINKTO")

                            ' DOCTYPE "1" rows always get the image from
                            ' GetRetensionDocType2Image, even with thumbnails off. Other rows get
                            ' a thumbnail only when thumbnails are on.
                            If dsFile.Tables(0).Rows(i).Item("DOCTYPE").ToString <> "1" Then
                                ' A stored thumbnail is shown only when the user has PREVIEW right
                                ' on the row's SEID, with no owner exemption here. Without that
                                ' right, or without a stored thumbnail, the large icon for the
                                ' extension is used.
                                If (blnthumbnail) Then
                                    'gets thumbnail in case of ImagePreview turned on
                                    If dsFile.Tables(0).Rows(i).Item("THUMBNAIL") Is DBNull.Value Then
                                        'get sysicon in case a file thumbnail is not created
                                        'populates the icon
                                        Dim icon1 As Image = getLargeIcon(filenoext)
                                        newRow.Item("THUMBNAIL") = icon1
                                        icon1 = Nothing
                                    Else

                                        'gets the rights for a file
                                        If FileFolderRight(dsFile.Tables(0).Rows(i).Item("SEID"), dsFile.Tables(0).Rows(i).Item("OWNERID"), RIGHT.PREVIEW, Nothing, Nothing) = True Then
                                            'populates a file thumbnail
                                            newRow.Item("THUMBNAIL") = dsFile.Tables(0).Rows(i).Item("THUMBNAIL")
                                        Else
                                            'populates the icon
                                            Dim icon1 As Image = getLargeIcon(filenoext)
                                            newRow.Item("THUMBNAIL") = icon1
                                            icon1 = Nothing
                                        End If
                                    End If
                                End If
                            Else
                                newRow.Item("THUMBNAIL") = GetRetensionDocType2Image(32)
                            End If
                            ' Any PAGECOUNTS other than "0", "1" or a missing one takes the
                            ' multipage branch, e.g. 5 gives PAGENO "<caption> 1/5".
                            If Not IsDBNull(dsFile.Tables(0).Rows(i).Item("PAGECOUNTS")) AndAlso dsFile.Tables(0).Rows(i).Item("PAGECOUNTS").ToString <> "0" AndAlso dsFile.Tables(0).Rows(i).Item("PAGECOUNTS").ToString <> "1" Then

                                ' The row opens on page 1, so PREV gets the grey image and NEXT
                                ' the second layout image.
                                If (blnthumbnail) Then

                                    newRow.Item("PREV") = My.Resources.prevGrey
                                    newRow.Item("NEXT") = objMain.imglstlayout.Images(1)
                                End If

                                ' PAGECOUNT is stored for multipage files and for a count of "1",
                                ' but stays empty for "0" or a null count.
                                newRow.Item("PAGECOUNT") = dsFile.Tables(0).Rows(i).Item("PAGECOUNTS")
                                newRow.Item("PAGENO") = My.Resources.Page_cap & " 1/" & dsFile.Tables(0).Rows(i).Item("PAGECOUNTS")
                            Else
                                'populates pagecount for single page file also
                                If dsFile.Tables(0).Rows(i).Item("PAGECOUNTS").ToString = "1" Then
                                    newRow.Item("PAGECOUNT") = dsFile.Tables(0).Rows(i).Item("PAGECOUNTS")
                                End If
                                newRow.Item("PREV") = ""
                                newRow.Item("NEXT") = ""
                                newRow.Item("PAGENO") = ""
                            End If

                        End If

                        newRow.Item("VERSIONNOTES") = dsFile.Tables(0).Rows(i).Item("VERSIONNOTE")
                        newRow.Item("OWNER") = dsFile.Tables(0).Rows(i).Item("ONAME")
                        newRow.Item("OCR_FLAG") = dsFile.Tables(0).Rows(i).Item("OCR_FLAG")

                        ' In modes 10 to 14, LOCATION is the second segment of IDNAMEPATH split on
                        ' ">", e.g. "A>B>C" gives "B". A path without ">" throws and the row is
                        ' skipped.
                        If (mode >= 10) And (mode <= 14) Then

                            ' load idexpath from filestructure table
                            Dim pathparts() As String
                            pathparts = dsFile.Tables(0).Rows(i).Item("IDNAMEPATH").ToString.Split(CChar(">"))

                            newRow.Item("LOCATION") = pathparts(1)
                        End If
                        newRow.Item("WFINSTANCEID") = dsFile.Tables(0).Rows(i).Item("WFINSTANCEID")
                        newRow.Item("DIGISIGN") = dsFile.Tables(0).Rows(i).Item("DIGISIGN")
                        newRow.Item("PROFID") = dsFile.Tables(0).Rows(i).Item("PROFID")

                        '--Add DocumentId
                        newRow.Item("DOCUMENTID") = dsFile.Tables(0).Rows(i).Item("DOCID")
                        dtable.Rows.Add(newRow)
                      Catch rowEx As Exception
                        WriteLog(rowEx.ToString)
                        If (show_error) Then
                            MsgBox(rowEx.ToString)
                        End If
                      End Try

                    Next
                Catch ex As Exception
                    ' Reached only for failures outside the per-row Try, such as a missing table
                    ' 0.
                    WriteLog(ex.ToString)
                    If (show_error) Then
                        MsgBox(ex.ToString)
                    End If

                End Try

                ' dsFile is a class field. It is emptied and disposed once table 0 has been read,
                ' so it holds nothing between calls.
                dsFile.Clear()
                dsFile.Dispose()
            Else
                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'removes all constraint and relationship defined to dataset

            For i As Integer = 0 To dsMaster.Tables.Count - 1

                ' Constraints and relations are removed first so that Tables.Clear below can drop
                ' every table.
                dsMaster.Tables(i).Constraints.Clear()
                dsMaster.Relations.Clear()

            Next

            'Adds data table to master dataset

            dsMaster.Tables.Clear()

            ' Tables.Add throws if dtable already belongs to another DataSet, so GridTable must
            ' return a table that is not yet in one.
            dsMaster.Tables.Add(dtable)

            'Code to diplay data to data grid
            If (blnthumbnail) Then
                ' Thumbnail mode treats the grid's main view as the layout view, and the other
                ' mode as the grid view. The chosen view becomes objMain.gvActiveView.
                lvexplorer = gdExplorer.MainView
                objMain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objMain.gvActiveView = gvExplorer
            End If

            gdExplorer.DataSource = dtable
            objMain.ActiveTable = dtable

            ' Grid mode only. The end state is ICON drawn through iconCombo, read-only, first and
            ' without a caption, filterable from the menu but not from the auto-filter row.
            ' FLAGICON is drawn through imgFlagRepo, read-only, fixed in width and second.
            If (blnthumbnail = False) Then
                'Set the icon combo
                gvExplorer.Columns.Item("ICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns.Item("ICON").ColumnEdit = iconCombo
                gvExplorer.Columns.Item("ICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns.Item("ICON").VisibleIndex = 0
                gvExplorer.Columns.Item("ICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns.Item("ICON").OptionsFilter.AllowFilter = True
                gvExplorer.Columns.Item("ICON").OptionsFilter.AllowAutoFilter = False

                gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns.Item("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns.Item("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns.Item("FLAGICON").OptionsColumn.AllowSize = False
                gvExplorer.Columns.Item("FLAGICON").VisibleIndex = 1
            End If

            ' The command is disposed only on success, while the connection is closed in Finally
            ' on every path.
            cls_Dbop.sqlcmd.Dispose()

        Catch ex As Exception

            WriteLog(ex.ToString)
            If (show_error) Then
                MsgBox(ex.ToString)
            End If

        Finally
            fields = Nothing
            values = Nothing
            strFileFoldersList = Nothing
            If Not dtSecurity1 Is Nothing Then
                ' Safe to release here because Merge has already copied these rows into
                ' dsSecurityRight's own table.
                dtSecurity1.Dispose()
            End If
            ' The table is disposed only when it did not become the grid's DataSource, i.e. when
            ' an error struck before binding. A bound table stays alive for the grid and
            ' objMain.ActiveTable.
            If Not dtable Is Nothing AndAlso Not dtable Is gdExplorer.DataSource Then
                dtable.Dispose()
            End If
            newRow = Nothing
            If Not cls_Dbop Is Nothing Then
                cls_Dbop.closeConnection()
            End If
        End Try

    End Sub

End Class
