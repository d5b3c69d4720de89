Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The custom fields of a record (CUSTOMFIELDS) with the values a file or folder has for them
''' (CUSTOMFIELDVALUES), in a grid that is read only unless AllowEdit is set and DisplayOnly is not.
''' GetLookupData shows an item's values; values typed for documents being filed are kept per file
''' (createDSFl_CF makes the store, setFiledetailspCFdata keeps the grid's values for a file);
''' ClearCFValues empties the grid.
''' </summary>
Public Class CustomFieldsControl
    Inherits XtraUserControl

    Private ReadOnly gdFields As GridControl
    Private WithEvents gvFields As GridView
    Private _AllowEdit As Boolean
    Private _DisplayOnly As Boolean

    Public Property ConString As String
    Public Property strUserID As String
    ''' <summary>The file or folder whose values are shown.</summary>
    Public Property customfieldId As String
    ''' <summary>Set when the grid has lost the focus since the values were shown.</summary>
    Public Property CustomFieldsLostfocus As Boolean
    ''' <summary>The values kept per file being filed (table CFVALUES: FILENAME, CFID, CFVALUE).</summary>
    Friend Property dsFl_CF As DataSet

    Public Property AllowEdit As Boolean
        Get
            Return _AllowEdit
        End Get
        Set(ByVal value As Boolean)
            _AllowEdit = value
            gvFields.OptionsBehavior.Editable = _AllowEdit AndAlso Not _DisplayOnly
        End Set
    End Property

    Public Property DisplayOnly As Boolean
        Get
            Return _DisplayOnly
        End Get
        Set(ByVal value As Boolean)
            _DisplayOnly = value
            gvFields.OptionsBehavior.Editable = _AllowEdit AndAlso Not _DisplayOnly
        End Set
    End Property

    Public Sub New()
        gdFields = New GridControl With {.Dock = DockStyle.Fill}
        gvFields = New GridView(gdFields)
        gdFields.MainView = gvFields
        gvFields.OptionsView.ShowGroupPanel = False
        gvFields.OptionsBehavior.Editable = False
        Controls.Add(gdFields)
        Size = New Size(360, 200)
    End Sub

    ''' <summary>The user working and the connection the fields are read through.</summary>
    Public Sub CF_Connection(ByVal strUser As String, ByVal strConnection As String)
        strUserID = strUser
        ConString = strConnection
    End Sub

    ''' <summary>Makes an empty store of the values kept per file.</summary>
    Public Sub createDSFl_CF()
        dsFl_CF = New DataSet
        Dim dt As DataTable = dsFl_CF.Tables.Add("CFVALUES")
        dt.Columns.Add("FILENAME", GetType(String))
        dt.Columns.Add("CFID", GetType(String))
        dt.Columns.Add("CFVALUE", GetType(String))
    End Sub

    ''' <summary>
    ''' Shows the custom fields with the values of strId; blnNew shows them empty (an item not
    ''' saved yet), blnKept takes the values kept for the file strId in dsFl_CF.
    ''' </summary>
    Public Sub GetLookupData(ByVal strId As String, ByVal blnNew As Boolean, ByVal blnKept As Boolean)
        Try
            customfieldId = strId
            CustomFieldsLostfocus = False
            Dim dt As DataTable
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConString), DVCommon.ModMain.connectionString, ConString))
                dt = db.Table("SELECT F.CFID, F.CFNAME, F.DATATYPE, V.CFVALUE FROM CUSTOMFIELDS F LEFT JOIN CUSTOMFIELDVALUES V ON V.CFID = F.CFID AND V.ITEMID = @ITEMID ORDER BY F.SEQUENCE",
                              "@ITEMID", If(blnNew OrElse blnKept, "", If(strId, "")))
            End Using
            If blnKept AndAlso dsFl_CF IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    Dim kept() As DataRow = dsFl_CF.Tables("CFVALUES").Select("FILENAME = '" & If(strId, "").Replace("'", "''") & "' AND CFID = '" & dr("CFID").ToString.Replace("'", "''") & "'")
                    If kept.Length > 0 Then dr("CFVALUE") = kept(0)("CFVALUE")
                Next
            End If
            dt.AcceptChanges()
            gdFields.DataSource = dt
            gvFields.PopulateColumns()
            gvFields.Columns("CFID").Visible = False
            gvFields.Columns("DATATYPE").Visible = False
            gvFields.Columns("CFNAME").OptionsColumn.AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keeps the grid's values for a file being filed.</summary>
    Public Sub setFiledetailspCFdata(ByVal strFile As String)
        Dim dt As DataTable = TryCast(gdFields.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        If dsFl_CF Is Nothing Then createDSFl_CF()
        gvFields.CloseEditor()
        gvFields.UpdateCurrentRow()
        Dim kept As DataTable = dsFl_CF.Tables("CFVALUES")
        For Each old As DataRow In kept.Select("FILENAME = '" & If(strFile, "").Replace("'", "''") & "'")
            kept.Rows.Remove(old)
        Next
        For Each dr As DataRow In dt.Rows
            kept.Rows.Add(If(strFile, ""), dr("CFID"), dr("CFVALUE"))
        Next
    End Sub

    ''' <summary>Empties the values shown.</summary>
    Public Sub ClearCFValues()
        Dim dt As DataTable = TryCast(gdFields.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub
        For Each dr As DataRow In dt.Rows
            dr("CFVALUE") = DBNull.Value
        Next
        dt.AcceptChanges()
    End Sub

    Private Sub gvFields_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gvFields.LostFocus
        CustomFieldsLostfocus = True
    End Sub

End Class
