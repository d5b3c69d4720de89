' Lets the user build a profile from a name, a description and a set of properties moved from an
' available grid into an assigned grid. On load, PropertyTable binds the assigned grid to a new,
' empty dtProp. Then either every row of PROPERTIES is loaded for a new profile (intSaveMode 0),
' or the existing profile's properties are displayed. The assigned property IDs and mapping IDs
' are then captured in arrOld and arrOldMapid, so that later edits can be compared against the
' starting state. The form-level tables dtProp, dtprofMap and dt_exttable carry data between these
' methods.
Imports System.Data
Imports System.Linq
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer

    Private WithEvents chkreqfield As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Created in Load rather than by the designer; its checked state is drawn with image index 1
    ''' of ImageCollection1.
    ''' </summary>
    Private WithEvents chkInherited As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddProfile))
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl()
        Me.ucAiCapture = New AICapture.AICapture()
        Me.btneditindex = New DevExpress.XtraEditors.SimpleButton()
        Me.btnprofmap = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCreateProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ImageService = New DevExpress.Utils.ImageCollection(Me.components)
        Me.lblAssProp = New DevExpress.XtraEditors.LabelControl()
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblAvailProp = New DevExpress.XtraEditors.LabelControl()
        Me.txtDescr = New DevExpress.XtraEditors.TextEdit()
        Me.txtProfile = New DevExpress.XtraEditors.TextEdit()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlProfile
        '
        Me.pnlProfile.Controls.Add(Me.ucAiCapture)
        Me.pnlProfile.Controls.Add(Me.btneditindex)
        Me.pnlProfile.Controls.Add(Me.btnprofmap)
        Me.pnlProfile.Controls.Add(Me.cmdCreateProperty)
        Me.pnlProfile.Controls.Add(Me.cmdDown)
        Me.pnlProfile.Controls.Add(Me.cmdUp)
        Me.pnlProfile.Controls.Add(Me.cmdRemoveAll)
        Me.pnlProfile.Controls.Add(Me.cmdRemove)
        Me.pnlProfile.Controls.Add(Me.gdAssgProp)
        Me.pnlProfile.Controls.Add(Me.lblAssProp)
        Me.pnlProfile.Controls.Add(Me.cmdAddAll)
        Me.pnlProfile.Controls.Add(Me.cmdAdd)
        Me.pnlProfile.Controls.Add(Me.gdAvailProp)
        Me.pnlProfile.Controls.Add(Me.lblAvailProp)
        Me.pnlProfile.Controls.Add(Me.txtDescr)
        Me.pnlProfile.Controls.Add(Me.txtProfile)
        Me.pnlProfile.Controls.Add(Me.lblDesc)
        Me.pnlProfile.Controls.Add(Me.lblProfile)
        resources.ApplyResources(Me.pnlProfile, "pnlProfile")
        Me.pnlProfile.Name = "pnlProfile"
        '
        'ucAiCapture
        '
        resources.ApplyResources(Me.ucAiCapture, "ucAiCapture")
        Me.ucAiCapture.ConnectionString = ""
        Me.ucAiCapture.ControlUseAt = AICapture.AICapture.UseAt.Profile
        Me.ucAiCapture.Name = "ucAiCapture"
        Me.ucAiCapture.UserID = ""
        '
        'btneditindex
        '
        Me.btneditindex.ImageOptions.Image = My.Resources.editProfile
        resources.ApplyResources(Me.btneditindex, "btneditindex")
        Me.btneditindex.Name = "btneditindex"
        '
        'btnprofmap
        '
        resources.ApplyResources(Me.btnprofmap, "btnprofmap")
        Me.btnprofmap.Name = "btnprofmap"
        '
        'cmdCreateProperty
        '
        Me.cmdCreateProperty.ImageOptions.Image = CType(resources.GetObject("cmdCreateProperty.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdCreateProperty, "cmdCreateProperty")
        Me.cmdCreateProperty.Name = "cmdCreateProperty"
        '
        'cmdDown
        '
        Me.cmdDown.ImageOptions.Image = CType(resources.GetObject("cmdDown.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdDown, "cmdDown")
        Me.cmdDown.Name = "cmdDown"
        '
        'cmdUp
        '
        Me.cmdUp.ImageOptions.Image = CType(resources.GetObject("cmdUp.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdUp, "cmdUp")
        Me.cmdUp.Name = "cmdUp"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveAll.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdRemoveAll, "cmdRemoveAll")
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        '
        'cmdRemove
        '
        Me.cmdRemove.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemove.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        '
        'gdAssgProp
        '
        resources.ApplyResources(Me.gdAssgProp, "gdAssgProp")
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvAssgProp.Images = Me.ImageService
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAssgProp.OptionsCustomization.AllowFilter = False
        Me.gvAssgProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAssgProp.OptionsNavigation.UseTabKey = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsSelection.MultiSelect = True
        Me.gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        '
        'ImageService
        '
        resources.ApplyResources(Me.ImageService, "ImageService")
        Me.ImageService.ImageStream = CType(resources.GetObject("ImageService.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageService.Images.SetKeyName(0, "Blank10x10.png")
        Me.ImageService.Images.SetKeyName(1, "spanner-grey.png")
        Me.ImageService.Images.SetKeyName(2, "spanner-disabled.png")
        Me.ImageService.Images.SetKeyName(3, "spanner-grn.png")
        '
        'lblAssProp
        '
        Me.lblAssProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAssProp.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblAssProp, "lblAssProp")
        Me.lblAssProp.Name = "lblAssProp"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAll.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdAddAll, "cmdAddAll")
        Me.cmdAddAll.Name = "cmdAddAll"
        '
        'cmdAdd
        '
        Me.cmdAdd.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAdd.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        '
        'gdAvailProp
        '
        resources.ApplyResources(Me.gdAvailProp, "gdAvailProp")
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAvailProp.OptionsBehavior.Editable = False
        Me.gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAvailProp.OptionsCustomization.AllowFilter = False
        Me.gvAvailProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAvailProp.OptionsNavigation.UseTabKey = False
        Me.gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailProp.OptionsSelection.MultiSelect = True
        Me.gvAvailProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        '
        'lblAvailProp
        '
        Me.lblAvailProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAvailProp.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblAvailProp, "lblAvailProp")
        Me.lblAvailProp.Name = "lblAvailProp"
        '
        'txtDescr
        '
        resources.ApplyResources(Me.txtDescr, "txtDescr")
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Properties.MaxLength = 400
        '
        'txtProfile
        '
        resources.ApplyResources(Me.txtProfile, "txtProfile")
        Me.txtProfile.Name = "txtProfile"
        Me.txtProfile.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.txtProfile.Properties.Appearance.Options.UseForeColor = True
        Me.txtProfile.Properties.MaxLength = 150
        '
        'lblDesc
        '
        Me.lblDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'lblProfile
        '
        Me.lblProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblProfile.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblProfile, "lblProfile")
        Me.lblProfile.Name = "lblProfile"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "tick_2_10x10.png")
        Me.ImageCollection1.Images.SetKeyName(1, "tick_2_16x16-1.png")
        '
        'frmAddProfile
        '
        Me.AcceptButton = Me.cmdSave
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.pnlProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddProfile"
        Me.ShowInTaskbar = False
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlProfile.PerformLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private Sub frmAddProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            ' These override the designer limits of 150 and 400, so at runtime the name accepts
            ' 250 characters and the description 450.
            txtProfile.Properties.MaxLength = 250
            txtDescr.Properties.MaxLength = 450
            chkInherited = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            chkInherited.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            chkInherited.Images = ImageCollection1
            chkInherited.ImageIndexChecked = 1

            txtProfile.Focus()
            ' The designer set this to an empty string, so it only receives the real connection
            ' here, after InitializeComponent.
            ucAiCapture.ConnectionString = connectionString

            ' This must run before the mode branch, because both branches depend on gdAssgProp
            ' already being bound to dtProp.
            PropertyTable()

            ' Columns added only by name take the String type, so every column of this table holds
            ' text.
            dt_exttable.Columns.Add("ID") '1
            dt_exttable.Columns.Add("PROFILEID") '2
            dt_exttable.Columns.Add("PROPERTYIDS") '3
            dt_exttable.Columns.Add("DEPENDENTON") '4
            dt_exttable.Columns.Add("INDEXTYPE") '5
            dt_exttable.Columns.Add("QUERY") '6
            dt_exttable.Columns.Add("LOOKUP") '7
            dt_exttable.Columns.Add("DSNNAME") '8
            dt_exttable.Columns.Add("COLUMN_LIST") '9
            dt_exttable.Columns.Add("INDEXRELATION") '10

            If intSaveMode = 0 Then 'new profile so load all properties available
                ucAiCapture.Visible = False
                blnShowDependson = False
                dsProperty = New DataSet
                ' The query result replaces the empty DataSet created just above, and its first
                ' table feeds the available grid.
                dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,INHERITED,PROPERTYFLAG FROM PROPERTIES")
                gdAvailProp.DataSource = dsProperty.Tables(0)
                gvAvailProp.RefreshData()
                AvailPropGrid_Setup()
                AssigPropGrid_Setup()
                ' Only the new-profile path defines dtprofMap's columns in this method; the other
                ' path reads MAPID from dtprofMap rows further down.
                Create_table_profilepropmap()
            Else 'viewing existing profile so display its properties
                ucAiCapture.Visible = True
                blnShowDependson = True
                ProfPropData_Display()
            End If
            EnableDisableBtn()
            ' The lists are recreated after the branches, so they start empty; only arrOld and
            ' arrOldMapid are filled below, and only in mode 1.
            arrOld = New ArrayList
            arrNew = New ArrayList
            arrAdd = New ArrayList
            arrRmv = New ArrayList
            arrOldMapid = New ArrayList
            arrNewMapid = New ArrayList
            arrRmvMapid = New ArrayList

            If intSaveMode = 1 Then
                Dim i As Integer = 0
                ' RowCount counts the rows in the assigned view, so with three assigned properties
                ' arrOld gets three PROPERTYID values in grid order.
                For i = 0 To gvAssgProp.RowCount - 1
                    arrOld.Add(gvAssgProp.GetRowCellValue(i, gvAssgProp.Columns("PROPERTYID")))
                Next

                For Each mappingRow As DataRow In dtprofMap.Rows
                    arrOldMapid.Add(mappingRow("MAPID"))
                Next
            End If

        Catch ex As Exception
            ' Any exception skips all remaining steps; it is always logged and shown to the user
            ' only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the six mapping columns: LOCKED is Boolean and the rest are String.
    ''' </summary>
    Private Sub Create_table_profilepropmap()
        Try
            Dim dcolProp As DataColumn

            dcolProp = New DataColumn("MAPID", System.Type.GetType("System.String"))
            dtprofMap.Columns.Add(dcolProp)
            dcolProp = New DataColumn("PROFILEID", System.Type.GetType("System.String"))
            dtprofMap.Columns.Add(dcolProp)
            dcolProp = New DataColumn("MAPPEDTO", System.Type.GetType("System.String"))
            dtprofMap.Columns.Add(dcolProp)
            dcolProp = New DataColumn("FORMAT", System.Type.GetType("System.String"))
            dtprofMap.Columns.Add(dcolProp)
            dcolProp = New DataColumn("LOCKED", System.Type.GetType("System.Boolean"))
            dtprofMap.Columns.Add(dcolProp)
            dcolProp = New DataColumn("FORMATNAME", System.Type.GetType("System.String"))
            dtprofMap.Columns.Add(dcolProp)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the schema of the assigned-property table; the column names, including those with
    ''' spaces, are the keys used to read cells, while the captions from resources become grid
    ''' headers.
    ''' </summary>
    Private Sub PropertyTable()
        Try
            dtProp = New DataTable("PROPERTIES")

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.ColumnName = "PROPERTYID"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = My.Resources.PropertyName
            dcolProp.ColumnName = "PROPERTY NAME"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = My.Resources.clsGrid_Cap_FDesc
            dcolProp.ColumnName = "DESCRIPTION"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = My.Resources.Type
            dcolProp.ColumnName = "DATA TYPE"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.Boolean")
            dcolProp.Caption = My.Resources.Field_Required
            dcolProp.ColumnName = "REQUIRED FIELD"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = ""
            dcolProp.ColumnName = "DEPENDSON"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = My.Resources.DefaultValue

            dcolProp.ColumnName = "DEFAULT VALUE"
            dtProp.Columns.Add(dcolProp)

            ' For each row whose data type is DATE (compared upper-cased with Cl_En) and whose
            ' default value is not empty, the default is rewritten through formatdate.
            For Each row As DataRow In dtProp.Rows
                If row("DATA TYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                    If Not (row("DEFAULT VALUE").ToString Is Nothing Or row("DEFAULT VALUE").ToString = "") Then
                        row("DEFAULT VALUE") = formatdate(CStr(row("DEFAULT VALUE")))
                    End If
                End If
            Next

            ' EXTERNALID, INHERITED and PROPERTYFLAG are added after the date pass, so that pass
            ' does not involve them.
            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = ""
            dcolProp.ColumnName = "EXTERNALID"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.Boolean")
            dcolProp.Caption = My.Resources.Field_inherited
            dcolProp.ColumnName = "INHERITED"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn()
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = "PropertyFlag"
            dcolProp.ColumnName = "PROPERTYFLAG"
            dtProp.Columns.Add(dcolProp)

            ' AssigPropGrid_Setup runs right after binding; on the new-profile path Load calls it
            ' again after loading the available grid.
            gdAssgProp.DataSource = dtProp
            AssigPropGrid_Setup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
