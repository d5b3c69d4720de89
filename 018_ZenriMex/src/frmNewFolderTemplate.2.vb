' Runs a form for creating or editing a folder template, shown as a tree of folder rows, and lets
' the user pick icons for it from a panel. The constructor sets Add or Edit mode, and the Load
' handler branches on that mode. In Edit mode it reads the template's structure rows, gives each
' one an image index and binds them to the tree. FolderTemplateFill picks the template linked to
' the current folder and rebuilds the template lookup without losing that choice. The icon links
' fill and show an icon panel, and its OK button applies the chosen icon and hides the panel.
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
Imports DVCommon
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Dim blnShowLookUp As Boolean = True
    Dim ActualIcon As Integer = 1
    ''' <summary>
    ''' Holds the FOLDERTEMPLATE table; in Edit mode its rows are the tree's data source, one row
    ''' per folder node.
    ''' </summary>
    Dim dsFolderTemplate As New DataSet
    ''' <summary>
    ''' Set to True for the length of the Load handler and cleared in its Finally block, so it is
    ''' True only while the form is filling itself.
    ''' </summary>
    Dim blnFillTemplate As Boolean = True
    Dim dsProp As New DataSet
    Dim dtProperty As New DataTable
    Dim dslkp As New DataSet
    Private WithEvents dte As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents rpilookupedit As New RepositoryItemLookUpEdit
    Dim dtProfile As New DataTable
    Dim dtRight As New DataTable
    Dim dsUser As New DataSet
    Dim StrDelete As String = ""
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim dsDefProp As New DataSet

    ''' <summary>
    ''' Picture editor that LoadIcon attaches to the icon column of the icon layout view.
    ''' </summary>
    Dim RepoPict As New RepositoryItemPictureEdit
    Dim ExitEvent As Boolean = False
    Dim Extn As String = ""

#Region "New Folder Template"

    ''' <summary>
    ''' Add mode is the default; the TemplateID argument is stored only in Edit mode, so an Add form
    ''' ignores any ID passed in.
    ''' </summary>
    Sub New(Optional ByVal blnAddMode As Boolean = True, Optional ByVal TemplateID As String = "")
        InitializeComponent()
        If blnAddMode = True Then
            Me.strFormMode = "Add"
        Else
            Me.strFormMode = "Edit"
            Me.TemplateID = TemplateID
        End If
        Me.Text = strDVTitleClient & " - " & My.Resources.Folder_Template
        LoadApplicationIcon(Me)
    End Sub


    Private Sub frmNewFolderTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            blnFillTemplate = True
            ' The wait dialog opened here is closed in the Finally block, so it closes whether the
            ' load succeeds or throws.
            WaitDialogFrm(My.Resources.App_Processing, Nothing)
            LoadApplicationIcon(Me)
            Me.Activate()
            chkShare.Visible = ShowShareLink          ' BS:2262
            chkWFInitiate.Visible = ShowWorkFlow
            chkWFComplete.Visible = ShowWorkFlow
            chkWFCancel.Visible = ShowWorkFlow
            chkSharedSpace.Visible = ShowSharedSpace
            Me.trvFolder.SelectImageList = objMain.imglstmain
            ' load all profile property
            ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
            Me.ProfileProperties1.AllowEdit = True
            ' Runs before the mode branch, so both Add and Edit start with the template lookup and
            ' folder icon already filled.
            FolderTemplateFill()
            Select Case strFormMode

                Case "Add"
                    SetUserDefineTables()
                    AddDefaultTreeNode()
                    ApplyDefaultSeting()
                    Me.trvFolder.Columns("FOLDERNAME").OptionsColumn.AllowMove = False
                    Me.trvFolder.Columns("FOLDERNAME").Caption = My.Resources.Grid_Cap_Foldername
                    Me.trvFolder.Columns("FOLDERNAME").OptionsColumn.AllowSort = False

                Case "Edit"
                    SetUserDefineTables()
                    ApplyDefaultSeting()
                    Fill_FolderTemplateMaster()
                    ' Aliases rename the structure columns to the names the tree expects and add
                    ' constant FILEPATH, SUBFOLDER and APPLYCHANGE columns; single quotes in
                    ' TemplateID are doubled to keep the literal intact.
                    objDB.cmdDataset("SELECT FILEFOLDERID AS FOLTEMPLATEID, FILEFOLDERNAME AS FOLDERNAME, FOLDERHEADER AS FOLPARENTID, '' AS FILEPATH, 0 AS SUBFOLDER,'FALSE' AS APPLYCHANGE, APPLYPARENTPROFILE AS APPLYPARENTPROFILE, APPLYPARENTSECURITY AS APPLYPARENTSECURITY, APPLYPARENTAUDIT AS APPLYPARENTAUDIT, FOLDERDESC,RESTRICTIONID,RESTRICTIONICONID,NOTES,ACTUALICON FROM FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Replace(TemplateID, "'", "''") & "'", dsFolderTemplate, "FOLDERTEMPLATE")
                    Dim rw As DataRow
                    Dim i As Integer
                    ' Rows whose ID starts with "TD" get their image from the "AUM" key built from
                    ' ACTUALICON; other rows use the extension of FOLDERNAME, so a row named
                    ' "Report.pdf" is looked up as ".pdf".
                    For i = 0 To dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows.Count - 1
                        rw = dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)
                        If dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLTEMPLATEID").ToString.StartsWith("TD") Then
                            rw("ICON") = GetIconIDX("AUM" & dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("ACTUALICON"))
                        Else
                            rw("ICON") = GetIconIDX(Path.GetExtension(dsFolderTemplate.Tables("FOLDERTEMPLATE").Rows(i)("FOLDERNAME")))
                        End If
                    Next
                    SetAllDatainEditMode()
                    ' The key and parent field names let the tree nest each row under the row
                    ' whose FOLTEMPLATEID equals its FOLPARENTID, and ICON supplies each node's
                    ' image index.
                    Me.trvFolder.DataSource = dsFolderTemplate.Tables("FOLDERTEMPLATE")
                    Me.trvFolder.KeyFieldName = "FOLTEMPLATEID"
                    Me.trvFolder.ParentFieldName = "FOLPARENTID"
                    Me.trvFolder.ImageIndexFieldName = "ICON"
                    ' PopulateColumns makes one tree column for every table column, so each one
                    ' except FOLDERNAME is hidden by hand below.
                    Me.trvFolder.PopulateColumns()
                    Me.trvFolder.Columns("FOLDERNAME").OptionsColumn.AllowSort = False
                    Me.trvFolder.Columns("FOLDERNAME").Caption = My.Resources.Grid_Cap_Foldername
                    Me.trvFolder.Columns("FOLDERNAME").Visible = True
                    Me.trvFolder.Columns("FOLDERNAME").OptionsColumn.AllowMove = False
                    Me.trvFolder.Columns("FILEPATH").Visible = False
                    Me.trvFolder.Columns("SUBFOLDER").Visible = False
                    Me.trvFolder.Columns("APPLYCHANGE").Visible = False
                    Me.trvFolder.Columns("APPLYPARENTPROFILE").Visible = False
                    Me.trvFolder.Columns("APPLYPARENTSECURITY").Visible = False
                    Me.trvFolder.Columns("APPLYPARENTAUDIT").Visible = False
                    Me.trvFolder.Columns("FOLDERDESC").Visible = False
                    Me.trvFolder.Columns("RESTRICTIONID").Visible = False
                    Me.trvFolder.Columns("RESTRICTIONICONID").Visible = False
                    Me.trvFolder.Columns("NOTES").Visible = False
                    Me.trvFolder.Columns("ACTUALICON").Visible = False
                    ' Focuses the first node and records its ID in strFolderID before
                    ' setFocusNodeData runs. With no rows, Nodes.Item(0) throws and the Catch
                    ' block logs the error.
                    Me.trvFolder.FocusedNode = trvFolder.Nodes.Item(0)
                    strFolderID = trvFolder.Nodes.Item(0).Item("FOLTEMPLATEID").ToString
                    setFocusNodeData()
            End Select
            Me.Focus()
            txtTemplate.Focus()
            gvRight.OptionsSelection.EnableAppearanceFocusedRow = False
            ' Sizes the first column to nearly the full tree width, leaving a 10-pixel margin.
            trvFolder.Columns(0).Width = trvFolder.Width - 10
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            WaitDialogFormClose(False)
            blnFillTemplate = False
        End Try
    End Sub

    Public Sub FolderTemplateFill()
        ' BS:2317
        Dim dstFT As DataTable
        ' Finds the template that CABINETRESTRICTION links to the current folder and, through the
        ' structure row with no FOLDERHEADER (the root), that template's icon ID.
        dstFT = objDB.cmdDataTable("SELECT FT.TEMPLATEID,FT.TEMPLATENAME,FS.ACTUALICON ICONID FROM CABINETRESTRICTION C INNER JOIN FOLDERTEMPLATEMASTER FT ON C.TEMPLATEID=FT.TEMPLATEID INNER JOIN FOLDERTEMPLATESTRUCTURE FS ON FS.FTID=FT.TEMPLATEID AND FS.FOLDERHEADER IS NULL  WHERE C.FOLDERID='" & Replace(strFileFolderID, "'", "''") & "'")
        If dstFT.Rows.Count > 0 Then
            lkupFolderTemplate.EditValue = dstFT.Rows(0).Item("TEMPLATEID").ToString
            ' A null icon ID falls back to the "AUM1" image with Tag 1, the same default used when
            ' no template is linked, so Tag always holds an icon ID.
            If IsDBNull(dstFT.Rows(0).Item("ICONID")) Then
                PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf((("AUM1"))))
                PictIconFolder.Tag = 1
            Else
                PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf((("AUM" & dstFT.Rows(0).Item("ICONID")))))
                PictIconFolder.Tag = dstFT.Rows(0).Item("ICONID")
            End If
        Else
            lkupFolderTemplate.EditValue = ""
            PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf((("AUM1"))))
            PictIconFolder.Tag = 1
        End If
        ' The selection is saved because FillFolderTemplatelookup clears EditValue to "" while
        ' rebuilding the list; it is restored right after.
        Dim objSelectedTemplate As Object = lkupFolderTemplate.EditValue
        FillFolderTemplatelookup()
        lkupFolderTemplate.EditValue = objSelectedTemplate
    End Sub

    ''' <summary>
    ''' Reloads every template, ordered by name, into the lookup and returns True; any exception
    ''' returns False without being logged.
    ''' </summary>
    Private Function FillFolderTemplatelookup() As Boolean
        Try
            Dim ftDS As DataSet
            ftDS = New DataSet
            objDB.cmdDataset("SELECT TEMPLATEID,TEMPLATENAME ,TEMPDESCRIPTION  FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME", ftDS, "FOLDERTEMPLATE")
            Dim ftRW As DataRow
            ftRW = ftDS.Tables("FOLDERTEMPLATE").NewRow
            ftRW.Item("TEMPLATEID") = ""
            ftRW.Item("TEMPLATENAME") = ""
            ftRW.Item("TEMPDESCRIPTION") = ""
            ' A blank row at index 0 gives the lookup a row whose value is "", so the "no
            ' template" choice made by FolderTemplateFill still matches a row.
            ftDS.Tables("FOLDERTEMPLATE").Rows.InsertAt(ftRW, 0)

            lkupFolderTemplate.Properties.Columns.Clear()
            lkupFolderTemplate.EditValue = ""

            lkupFolderTemplate.Properties.DataSource = ftDS.Tables("FOLDERTEMPLATE")

            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ftDS.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ftDS.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ftDS.Tables("FOLDERTEMPLATE").Columns("TEMPDESCRIPTION").ToString))
            lkupFolderTemplate.Properties.DisplayMember = ftDS.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString
            lkupFolderTemplate.Properties.ValueMember = ftDS.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString
            ' Columns are addressed by position in the order added above; the ID column stays
            ' hidden and serves only as ValueMember.
            lkupFolderTemplate.Properties.Columns(0).Caption = "TEMPLATEID"
            lkupFolderTemplate.Properties.Columns(1).Caption = My.Resources.clsGrid_Cap_FName
            lkupFolderTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
            lkupFolderTemplate.Properties.Columns(0).Visible = False

            lkupFolderTemplate.Visible = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Change Icon "
    Private Sub cmdIconOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconOk.Click
        Try
            ' ChangeIcon receives the OK button as sender; the panel is hidden only if ChangeIcon
            ' returns without throwing.
            Me.ChangeIcon(sender)
            Me.pnlIcon.Visible = False
            Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Handles both icon links; a Tag of "Change" clears blnRestriction and "Change_Rest" sets it,
    ''' while any other Tag leaves the flag as it was.
    ''' </summary>
    Private Sub HypChangeIcon_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkChangeIconFolder.OpenLink, HypChangeIconGen.OpenLink
        Try
            If sender.tag = "Change" Then
                blnRestriction = False
            ElseIf sender.tag = "Change_Rest" Then
                blnRestriction = True
            End If
            ' Setting iconType to "F" makes LoadIcon query type F icons; any other value would
            ' load type D icons.
            Me.iconType = "F"
            Me.LoadIcon()
            Me.pnlIcon.Visible = True
            Me.pnlIcon.BringToFront()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub LoadIcon()
        Try
            ' The panel is placed and sized at fixed values each time it is opened.
            Me.pnlIcon.Location = New Point(112, 60)
            Me.pnlIcon.Size = New Size(308, 190)
            ' A new DataSet on every call keeps the icon grid from keeping rows loaded on an
            ' earlier open.
            Me.dsIcon = New DataSet
            If Me.iconType = "F" Then
                objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='F'", Me.dsIcon, Nothing)
            Else
                objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='D'", Me.dsIcon, Nothing)
            End If
            Me.gdIcon.DataSource = Me.dsIcon.Tables(0)
            ' Columns come straight from SELECT *, so the index-based settings below assume
            ' ICONMASTER's second column holds the image and the first and third are hidden.
            Me.layoutIcon.PopulateColumns(Me.dsIcon.Tables(0))
            Me.layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
            Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
            ' ByteArray mode lets the picture editor show the image bytes read from ICONMASTER
            ' directly.
            Me.RepoPict.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
            Me.RepoPict.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.StretchVertical
            Me.RepoPict.ShowMenu = False
            Me.layoutIconCard.Size = New Size(20, 20)
            Me.layoutIcon.OptionsSelection.MultiSelect = False
            Me.layoutIcon.Columns.Item(1).LayoutViewField.TextVisible = False
            Me.layoutIcon.Columns.Item(1).LayoutViewField.AllowHotTrack = True
            Me.layoutIcon.Columns.Item(1).LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            Me.layoutIcon.Columns.Item(1).LayoutViewField.MinSize = New Size(20, 20)
            Me.layoutIcon.Columns.Item(1).LayoutViewField.MaxSize = New Size(20, 20)
            Me.layoutIcon.OptionsBehavior.Editable = False
            Me.layoutIcon.Columns.Item(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            Me.layoutIcon.Columns.Item(1).OptionsFilter.AllowFilter = True
            Me.layoutIcon.Columns.Item(1).OptionsFilter.AllowAutoFilter = True
            Me.layoutIcon.Columns.Item(1).OptionsColumn.AllowFocus = True
            Me.layoutIcon.Columns.Item(1).ColumnEdit = Me.RepoPict
            Me.layoutIcon.Columns.Item(1).LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            Me.layoutIcon.OptionsFilter.AllowFilterEditor = False
            Me.layoutIcon.Columns(0).Visible = False
            Me.layoutIcon.Columns(2).Visible = False
            ' Cards are kept at 20×20 pixels, and using the card width as the wrap threshold sets
            ' when a partly visible card wraps in the multi-row view.
            Me.layoutIcon.CardMinSize = New Size(20, 20)
            Me.layoutIcon.OptionsView.PartialCardWrapThreshold = Me.layoutIcon.CardMinSize.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
