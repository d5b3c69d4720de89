Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The profile search panel: a grid of what to look for in documents (text in the name,
''' description or notes DV0001, text inside the file DV0004, created DV0005 and modified DV0006
''' dates, flag DV0007, document id DV0008: gdContentSearchDataSource) and a profile with a grid of
''' its properties to fill in (gdProfileDataSource, ProfileID). Its buttons raise btnSearch_Click,
''' btnSaveRefineSearch_Click and btnCancel_Click; the host turns the filled tables into a search.
''' </summary>
Public Class DVProfileSearch
    Inherits XtraUserControl

    ''' <summary>The lookup entry for searching without a profile.</summary>
    Private Const NO_PROFILE As String = "PF-999"

    Public Event btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs)
    Public Event btnSaveRefineSearch_Click(ByVal sender As Object, ByVal e As EventArgs)
    Public Event btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)

    Private _objDB As ParamDatabase
    Private dtContent As DataTable
    Private dtProfile As DataTable
    Private blnLoading As Boolean

    Private WithEvents lkpProfile As LookUpEdit
    Private WithEvents gdContent As GridControl
    Private WithEvents gvContent As GridView
    Private WithEvents gdProfile As GridControl
    Private WithEvents gvProfile As GridView
    Private WithEvents btnSearch As SimpleButton
    Private WithEvents btnSaveRefine As SimpleButton
    Private WithEvents btnCancel As SimpleButton

    Public Property ConString As String
    Public Property StrUserID As String
    Public Property ScaleFactor As Double = 1.0R
    Public Property blnIsSpellCheckEnabled As Boolean
    ''' <summary>Flag images of the host (the flag list shows names).</summary>
    Public Property ImgFlag As Object
    ''' <summary>A saved search (SAVESEARCH, SSPROFILE) whose criteria fill the panel.</summary>
    Public Property dsSaveSearch As DataSet

    Public Property btnSearch_visible As Boolean
        Get
            Return btnSearch.Visible
        End Get
        Set(ByVal value As Boolean)
            btnSearch.Visible = value
        End Set
    End Property

    Public Property btncancel_visible As Boolean
        Get
            Return btnCancel.Visible
        End Get
        Set(ByVal value As Boolean)
            btnCancel.Visible = value
        End Set
    End Property

    Public Property ShowSaveRefined As Boolean
        Get
            Return btnSaveRefine.Visible
        End Get
        Set(ByVal value As Boolean)
            btnSaveRefine.Visible = value
        End Set
    End Property

    ''' <summary>The chosen profile; "PF-999" searches without one.</summary>
    Public Property ProfileID As String
        Get
            If lkpProfile.EditValue Is Nothing OrElse IsDBNull(lkpProfile.EditValue) Then Return NO_PROFILE
            Return lkpProfile.EditValue.ToString
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then lkpProfile.EditValue = value
        End Set
    End Property

    Public Property ProfileName As String
        Get
            Return lkpProfile.Text
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>The content criteria: ID, NAME, VALUE, CRITERIA, VALUE1 (the date of a date criterion).</summary>
    Public Property gdContentSearchDataSource As DataTable
        Get
            gvContent.CloseEditor()
            gvContent.UpdateCurrentRow()
            Return dtContent
        End Get
        Set(ByVal value As DataTable)
            If value IsNot Nothing Then
                dtContent = value
                gdContent.DataSource = dtContent
            End If
        End Set
    End Property

    ''' <summary>The chosen profile's properties: PROPERTYID, PROPERTYNAME, DATATYPE, CRITERIA, PROPERTYVALUE, PROPERTYVALUE1, CONDITION.</summary>
    Public Property gdProfileDataSource As DataTable
        Get
            gvProfile.CloseEditor()
            gvProfile.UpdateCurrentRow()
            Return dtProfile
        End Get
        Set(ByVal value As DataTable)
            If value IsNot Nothing Then
                dtProfile = value
                gdProfile.DataSource = dtProfile
            End If
        End Set
    End Property

    Public Sub New()
        lkpProfile = New LookUpEdit With {.Dock = DockStyle.Top}
        gdContent = New GridControl With {.Dock = DockStyle.Top, .Height = 170}
        gvContent = New GridView(gdContent)
        gdContent.MainView = gvContent
        gdProfile = New GridControl With {.Dock = DockStyle.Fill}
        gvProfile = New GridView(gdProfile)
        gdProfile.MainView = gvProfile
        For Each gv As GridView In {gvContent, gvProfile}
            gv.OptionsView.ShowGroupPanel = False
            gv.OptionsView.ShowIndicator = False
        Next
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        btnSearch = New SimpleButton With {.Text = "Search", .Dock = DockStyle.Right, .Width = 80}
        btnSaveRefine = New SimpleButton With {.Text = "Save Search", .Dock = DockStyle.Right, .Width = 90}
        btnCancel = New SimpleButton With {.Text = "Cancel", .Dock = DockStyle.Right, .Width = 80}
        pnlButtons.Controls.AddRange(New Control() {btnSearch, btnSaveRefine, btnCancel})
        Controls.Add(gdProfile)
        Controls.Add(lkpProfile)
        Controls.Add(gdContent)
        Controls.Add(pnlButtons)
        Size = New Size(500, 560)

        dtContent = New DataTable("CONTENT")
        For Each strCol As String In {"ID", "NAME", "VALUE", "CRITERIA", "VALUE1"}
            dtContent.Columns.Add(strCol, GetType(String))
        Next
        dtContent.Rows.Add("DV0001", "Name, description, version note or annotation contains", "", "", "")
        dtContent.Rows.Add("DV0004", "Text inside the file", "", "", "")
        dtContent.Rows.Add("DV0005", "Created date", "", "=", "")
        dtContent.Rows.Add("DV0006", "Modified date", "", "=", "")
        dtContent.Rows.Add("DV0007", "Flag", "", "", "")
        dtContent.Rows.Add("DV0008", "Document ID", "", "", "")
        gdContent.DataSource = dtContent
        dtProfile = NewProfileTable()
        gdProfile.DataSource = dtProfile
        HideColumns(gvContent, "ID", "VALUE1")
        HideColumns(gvProfile, "PROPERTYID", "DATATYPE", "PROPERTYVALUE1")
    End Sub

    Private Shared Function NewProfileTable() As DataTable
        Dim dt As New DataTable("PROFILE")
        For Each strCol As String In {"PROPERTYID", "PROPERTYNAME", "DATATYPE", "CRITERIA", "PROPERTYVALUE", "PROPERTYVALUE1", "CONDITION"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        Return dt
    End Function

    Private Shared Sub HideColumns(ByVal gv As GridView, ByVal ParamArray names() As String)
        gv.PopulateColumns()
        For Each strName As String In names
            If gv.Columns(strName) IsNot Nothing Then gv.Columns(strName).Visible = False
        Next
        If gv.Columns("NAME") IsNot Nothing Then gv.Columns("NAME").OptionsColumn.AllowEdit = False
        If gv.Columns("PROPERTYNAME") IsNot Nothing Then gv.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
    End Sub

    Private Function DB() As ParamDatabase
        If _objDB Is Nothing Then _objDB = New ParamDatabase(If(String.IsNullOrEmpty(ConString), connectionString, ConString))
        Return _objDB
    End Function

    ''' <summary>Fills the profile list (and the flags), then the criteria of dsSaveSearch when given.</summary>
    Private Sub DVProfileSearch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            If DesignMode Then Exit Sub
            blnLoading = True
            Dim dt As DataTable = DB.Table("SELECT PROFILEID, PROFILENAME FROM PROFILE ORDER BY PROFILENAME")
            Dim none As DataRow = dt.NewRow
            none("PROFILEID") = NO_PROFILE
            none("PROFILENAME") = "(None)"
            dt.Rows.InsertAt(none, 0)
            lkpProfile.Properties.DataSource = dt
            lkpProfile.Properties.DisplayMember = "PROFILENAME"
            lkpProfile.Properties.ValueMember = "PROFILEID"
            lkpProfile.Properties.Columns.Add(New LookUpColumnInfo("PROFILENAME", "Profile"))
            lkpProfile.EditValue = NO_PROFILE
            blnLoading = False
            If dsSaveSearch IsNot Nothing Then FillFromSavedSearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            blnLoading = False
        End Try
    End Sub

    ''' <summary>The saved search's text, file text, dates, flag, document id and profile conditions.</summary>
    Private Sub FillFromSavedSearch()
        If dsSaveSearch.Tables.Contains("SAVESEARCH") AndAlso dsSaveSearch.Tables("SAVESEARCH").Rows.Count > 0 Then
            Dim ss As DataRow = dsSaveSearch.Tables("SAVESEARCH").Rows(0)
            SetContent("DV0001", Field(ss, "SEARCHTEXT"), "")
            SetContent("DV0004", Field(ss, "PS_TEXTINFILE"), "")
            SetContent("DV0005", Field(ss, "PS_CRDTVALUE"), Field(ss, "PS_CRDTCRITERIA"))
            SetContent("DV0006", Field(ss, "PS_MDDTVALUE"), Field(ss, "PS_MDDTCRITERIA"))
            SetContent("DV0007", Field(ss, "FLAGNAME"), "")
            SetContent("DV0008", Field(ss, "PS_DOCID"), "")
        End If
        If dsSaveSearch.Tables.Contains("SSPROFILE") AndAlso dsSaveSearch.Tables("SSPROFILE").Rows.Count > 0 Then
            Dim rows As DataTable = dsSaveSearch.Tables("SSPROFILE")
            lkpProfile.EditValue = Field(rows.Rows(0), "PROFILEID")
            For Each sp As DataRow In rows.Rows
                For Each dr As DataRow In dtProfile.Select("PROPERTYID='" & Field(sp, "PROPERTYID").Replace("'", "''") & "'")
                    dr("PROPERTYVALUE") = Field(sp, "PROPERTYVALUE")
                    dr("PROPERTYVALUE1") = Field(sp, "PROPERTYVALUE")
                    dr("CRITERIA") = Field(sp, "CRITERIA")
                    dr("CONDITION") = Field(sp, "CONDITION")
                Next
            Next
        End If
    End Sub

    Private Shared Function Field(ByVal dr As DataRow, ByVal strCol As String) As String
        If Not dr.Table.Columns.Contains(strCol) OrElse IsDBNull(dr(strCol)) Then Return ""
        Return dr(strCol).ToString
    End Function

    Private Sub SetContent(ByVal strId As String, ByVal strValue As String, ByVal strCriteria As String)
        For Each dr As DataRow In dtContent.Select("ID='" & strId & "'")
            dr("VALUE") = strValue
            dr("VALUE1") = strValue
            If strCriteria <> "" Then dr("CRITERIA") = strCriteria
        Next
    End Sub

    ''' <summary>A profile's properties, empty, to fill in (no profile: none).</summary>
    Private Sub lkpProfile_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpProfile.EditValueChanged
        Try
            dtProfile.Rows.Clear()
            If ProfileID <> NO_PROFILE Then
                Dim dt As DataTable = DB.Table("SELECT PR.PROPERTYID, PR.PROPERTYNAME, PR.DATATYPE FROM PROFILEPROPERTIES PP " &
                                               "INNER JOIN PROPERTIES PR ON PR.PROPERTYID=PP.PROPERTYID WHERE PP.PROFILEID=@PROFILEID ORDER BY PP.SEQUENCE",
                                               "@PROFILEID", ProfileID)
                For Each dr As DataRow In dt.Rows
                    Dim strType As String = dr("DATATYPE").ToString
                    Dim blnCompare As Boolean = strType.Equals("Date", StringComparison.OrdinalIgnoreCase) OrElse strType.Equals("Numeric", StringComparison.OrdinalIgnoreCase)
                    dtProfile.Rows.Add(dr("PROPERTYID").ToString.Trim, dr("PROPERTYNAME"), strType, If(blnCompare, "=", ""), "", "", "AND")
                Next
            End If
            dtProfile.AcceptChanges()
            gdProfile.RefreshDataSource()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>A date or number criterion keeps its value in PROPERTYVALUE1 (VALUE1) too, as the host reads it there.</summary>
    Private Sub gvProfile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        If e.Column IsNot Nothing AndAlso e.Column.FieldName = "PROPERTYVALUE" Then
            Dim dr As DataRow = gvProfile.GetDataRow(e.RowHandle)
            If dr IsNot Nothing Then dr("PROPERTYVALUE1") = If(e.Value Is Nothing, "", e.Value.ToString)
        End If
    End Sub

    Private Sub gvContent_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvContent.CellValueChanged
        If e.Column IsNot Nothing AndAlso e.Column.FieldName = "VALUE" Then
            Dim dr As DataRow = gvContent.GetDataRow(e.RowHandle)
            If dr IsNot Nothing Then dr("VALUE1") = If(e.Value Is Nothing, "", e.Value.ToString)
        End If
    End Sub

    ''' <summary>Dates pick from a calendar, the flag from the flags, criteria from =, &lt; and &gt;, conditions from AND and OR.</summary>
    Private Sub gvContent_CustomRowCellEdit(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles gvContent.CustomRowCellEdit, gvProfile.CustomRowCellEdit
        Try
            Dim gv As GridView = CType(sender, GridView)
            Dim strId As String = CStr(If(gv.GetRowCellValue(e.RowHandle, If(gv Is gvContent, "ID", "DATATYPE")), ""))
            Select Case e.Column.FieldName
                Case "VALUE", "PROPERTYVALUE"
                    If strId = "DV0005" OrElse strId = "DV0006" OrElse strId.Equals("Date", StringComparison.OrdinalIgnoreCase) Then
                        e.RepositoryItem = New RepositoryItemDateEdit
                    ElseIf strId = "DV0007" Then
                        Dim flags As New RepositoryItemComboBox With {.TextEditStyle = TextEditStyles.DisableTextEditor}
                        For Each dr As DataRow In DB.Table("SELECT FLGNAME FROM FLAGMASTER ORDER BY FLGNAME").Rows
                            flags.Items.Add(dr("FLGNAME").ToString)
                        Next
                        e.RepositoryItem = flags
                    End If
                Case "CRITERIA"
                    Dim criteria As New RepositoryItemComboBox With {.TextEditStyle = TextEditStyles.DisableTextEditor}
                    criteria.Items.AddRange(New Object() {"=", "<", ">"})
                    e.RepositoryItem = criteria
                Case "CONDITION"
                    Dim condition As New RepositoryItemComboBox With {.TextEditStyle = TextEditStyles.DisableTextEditor}
                    condition.Items.AddRange(New Object() {"AND", "OR"})
                    e.RepositoryItem = condition
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnSearch_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        RaiseEvent btnSearch_Click(Me, e)
    End Sub

    Private Sub btnSaveRefine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveRefine.Click
        RaiseEvent btnSaveRefineSearch_Click(Me, e)
    End Sub

    Private Sub btnCancel_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RaiseEvent btnCancel_Click(Me, e)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _objDB IsNot Nothing Then
            _objDB.Dispose()
            _objDB = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
