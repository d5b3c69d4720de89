Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon

''' <summary>
''' The profile (index) search window's constructors, its editors (the date picker popped up from a
''' date criterion, the list, number, text and flag editors), the date names and the search fields,
''' the profile's conditions, and its handlers: the search runs in the search window, in the
''' search tab, with the text, dates, flag, document id and index conditions given here.
''' </summary>
Partial Public Class frmProfileSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Private Const ANY_PROFILE As String = "PF-999"
    Private dtDateCriteria As DataTable
    Private btnDateOK As SimpleButton

    Public Sub New()
        Me.New(Nothing, False, False)
    End Sub

    ''' <summary>A saved search (dssavesrch: SAVESEARCH row in table 0, its index conditions in table 1) to run again, edit or refine.</summary>
    Public Sub New(ByVal dssavesrch As DataSet, ByVal blnedt As Boolean, ByVal blnrefn As Boolean)
        InitializeComponent()
        dssavesearch = dssavesrch
        blnedit = blnedt
        blnrefine = blnrefn
        CreateEditors()
        AddHandler Me.Load, AddressOf frmProfileSearch_Load
    End Sub

#Region "Editors"
    Private Sub CreateEditors()
        dslkpstatic = New DataSet
        dslkp = New DataSet
        reppopContainerDate = New RepositoryItemPopupContainerEdit
        reppopContainerDate_srch = New RepositoryItemPopupContainerEdit
        repbtn_Add_minus = New RepositoryItemPictureEdit
        repcmbProfCond = New RepositoryItemComboBox With {.TextEditStyle = TextEditStyles.DisableTextEditor}
        repspnedit = New RepositoryItemSpinEdit
        repDateedit = New RepositoryItemDateEdit
        reptxtedit = New RepositoryItemTextEdit
        repDynProp_Text = New RepositoryItemTextEdit
        replkpedit_static = New ProfileProperty.RepositoryItemCustomGridLookUpEdit
        repLkpupEdit = New ProfileProperty.RepositoryItemCustomGridLookUpEdit
        repLkpupEdit_UG = New ProfileProperty.RepositoryItemCustomGridLookUpEdit
        repimagecombo = New RepositoryItemImageComboBox
        For Each item As RepositoryItem In New RepositoryItem() {repbtn_Add_minus, repcmbProfCond, repspnedit, repDateedit, reptxtedit, replkpedit_static, repLkpupEdit, repLkpupEdit_UG}
            gdProfile.RepositoryItems.Add(item)
        Next
        gdContentSearch.RepositoryItems.Add(repimagecombo)
        gdContentSearch.RepositoryItems.Add(reptxtedit)

        ' One date picker serves both grids: a criterion, then a named period, a number of days,
        ' one date or two.
        objpopupcontainercontrol = New PopupContainerControl With {.Size = New Size(230, 150)}
        objpopupcontainercontrol_srch = objpopupcontainercontrol
        lkpdatecriteria = New LookUpEdit With {.Location = New Point(5, 5), .Size = New Size(218, 20)}
        lkpdateLookupedit = New LookUpEdit With {.Location = New Point(5, 31), .Size = New Size(218, 20)}
        spndate = New SpinEdit With {.Location = New Point(5, 31), .Size = New Size(80, 20)}
        spndate.Properties.MinValue = 0
        spndate.Properties.MaxValue = 36500
        dtDateEdit = New DateEdit With {.Location = New Point(5, 31), .Size = New Size(218, 20)}
        dt_From = New DateEdit With {.Location = New Point(5, 31), .Size = New Size(218, 20)}
        dt_TO = New DateEdit With {.Location = New Point(5, 57), .Size = New Size(218, 20)}
        btnDateOK = New SimpleButton With {.Text = "OK", .Location = New Point(148, 118), .Size = New Size(75, 24)}
        AddHandler btnDateOK.Click, Sub() If objpopupcontainercontrol.OwnerEdit IsNot Nothing Then objpopupcontainercontrol.OwnerEdit.ClosePopup()
        objpopupcontainercontrol.Controls.AddRange(New Control() {lkpdatecriteria, lkpdateLookupedit, spndate, dtDateEdit, dt_From, dt_TO, btnDateOK})
        Controls.Add(objpopupcontainercontrol)
        objpopupcontainercontrol.Visible = False
    End Sub

    ''' <summary>The named periods a date can be "Is" (dtdate for the search fields, dtdateProf for the indexes) and the date criteria.</summary>
    Private Sub CreateDateTable()
        dtdate = New DataTable("DATES")
        dtdate.Columns.Add("ID", GetType(String))
        dtdate.Columns.Add("NAME", GetType(String))
        For Each pair As String() In {New String() {"TODAY", "Today"}, New String() {"YESTERDAY", "Yesterday"}, New String() {"TOMORROW", "Tomorrow"},
                                      New String() {"THISWEEK", "This week"}, New String() {"LASTWEEK", "Last week"}, New String() {"NEXTWEEK", "Next week"},
                                      New String() {"THISMONTH", "This month"}, New String() {"LASTMONTH", "Last month"}, New String() {"NEXTMONTH", "Next month"},
                                      New String() {"LAST3MONTHS", "Last 3 months"}, New String() {"NEXT3MONTHS", "Next 3 months"},
                                      New String() {"LAST6MONTHS", "Last 6 months"}, New String() {"NEXT6MONTHS", "Next 6 months"},
                                      New String() {"THISYEAR", "This year"}, New String() {"LASTYEAR", "Last year"}, New String() {"NEXTYEAR", "Next year"}}
            dtdate.Rows.Add(pair(0), pair(1))
        Next
        dtdateProf = dtdate.Copy
        dtDateCriteria = New DataTable("CRITERIA")
        dtDateCriteria.Columns.Add("ID", GetType(String))
        dtDateCriteria.Columns.Add("NAME", GetType(String))
        dtDateCriteria.Rows.Add("IS", My.Resources.Search_Crit_IS)
        dtDateCriteria.Rows.Add("IN", My.Resources.Search_IN)
        dtDateCriteria.Rows.Add("WITHIN", "Within")
        dtDateCriteria.Rows.Add("BETWEEN", "Between")
        dtDateCriteria.Rows.Add("=", My.Resources.Search_Crit_Eq)
        dtDateCriteria.Rows.Add(">", My.Resources.Search_Crit_GT)
        dtDateCriteria.Rows.Add("<", My.Resources.Search_Crit_LT)
        BindLookup(lkpdatecriteria, dtDateCriteria)
        BindLookup(lkpdateLookupedit, dtdate)
        lkpdatecriteria.EditValue = "="
    End Sub

    Private Shared Sub BindLookup(ByVal lkp As LookUpEdit, ByVal dt As DataTable)
        lkp.Properties.Columns.Clear()
        lkp.Properties.DataSource = dt
        lkp.Properties.DisplayMember = "NAME"
        lkp.Properties.ValueMember = "ID"
        lkp.Properties.Columns.Add(New LookUpColumnInfo("NAME"))
        lkp.Properties.ShowHeader = False
        lkp.Properties.NullText = ""
    End Sub

    ''' <summary>The name a period's id (TODAY...) is shown by, or the value itself.</summary>
    Private Function EvaluateFromDateTable(ByVal strValue As String, ByVal dt As DataTable) As String
        If dt Is Nothing OrElse strValue Is Nothing Then Return If(strValue, "")
        For Each dr As DataRow In dt.Rows
            If String.Equals(dr("ID").ToString, strValue.Trim, StringComparison.OrdinalIgnoreCase) Then Return dr("NAME").ToString
        Next
        Return strValue
    End Function

    ''' <summary>The search fields: ID, NAME shown, VALUE shown, VALUE1 searched, CRITERIA (dates).</summary>
    Private Function CreateContentSearchTable() As DataTable
        Dim dt As New DataTable("CONTENTSEARCH")
        For Each strCol As String In {"ID", "NAME", "VALUE", "VALUE1", "CRITERIA"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Rows.Add("DV0001", "Name, description, version note or annotation", "", "", "")
        dt.Rows.Add("DV0004", "Text inside the file", "", "", "")
        dt.Rows.Add("DV0005", My.Resources.clsGrid_Cap_CreatedDt, "", "", "")
        dt.Rows.Add("DV0006", My.Resources.clsGrid_Cap_ModifiedDt, "", "", "")
        dt.Rows.Add("DV0007", "Flag", "", "", "")
        dt.Rows.Add("DV0008", My.Resources.clsGrid_Cap_DocID, "", "", "")
        Return dt
    End Function

    ''' <summary>The picker shows the editor the criterion needs.</summary>
    Private Sub ShowDateEditors()
        Dim strCrit As String = Convert.ToString(lkpdatecriteria.EditValue)
        lkpdateLookupedit.Visible = strCrit = "IS"
        spndate.Visible = strCrit = "IN" OrElse strCrit = "WITHIN"
        dt_From.Visible = strCrit = "BETWEEN"
        dt_TO.Visible = strCrit = "BETWEEN"
        dtDateEdit.Visible = strCrit = "=" OrElse strCrit = ">" OrElse strCrit = "<"
    End Sub

    ''' <summary>
    ''' What the date picker gives: the criterion, the value searched (a period id, a number of days,
    ''' MM/dd/yyyy, or two dates joined by ♠) and the text shown; Nothing when it is incomplete.
    ''' </summary>
    Private Function DatePicked(ByVal dtNames As DataTable, ByRef strValue As String, ByRef strShown As String) As String
        Dim strCrit As String = Convert.ToString(lkpdatecriteria.EditValue)
        Dim us As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Select Case strCrit
            Case "IS"
                If lkpdateLookupedit.EditValue Is Nothing Then Return Nothing
                strValue = lkpdateLookupedit.EditValue.ToString
                strShown = strCrit & " " & EvaluateFromDateTable(strValue, dtNames)
            Case "IN", "WITHIN"
                strValue = CInt(spndate.Value).ToString
                strShown = strCrit & " " & strValue & " days"
            Case "BETWEEN"
                If dt_From.EditValue Is Nothing OrElse dt_TO.EditValue Is Nothing Then Return Nothing
                strValue = CDate(dt_From.EditValue).ToString("MM/dd/yyyy", us) & "♠" & CDate(dt_TO.EditValue).ToString("MM/dd/yyyy", us)
                strShown = strCrit & " " & CDate(dt_From.EditValue).ToShortDateString & "-" & CDate(dt_TO.EditValue).ToShortDateString
            Case "=", ">", "<"
                If dtDateEdit.EditValue Is Nothing Then Return Nothing
                strValue = CDate(dtDateEdit.EditValue).ToString("MM/dd/yyyy", us)
                strShown = strCrit & " " & CDate(dtDateEdit.EditValue).ToShortDateString
            Case Else
                Return Nothing
        End Select
        Return strCrit
    End Function
#End Region

#Region "Profile"
    ''' <summary>The chosen profile's indexes, each with an empty value to fill in ("any profile": none).</summary>
    Private Sub lkpProfile_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpProfile.EditValueChanged
        Try
            Dim strProfile As String = Convert.ToString(lkpProfile.EditValue)
            dtProp = New DataTable("PROFILE")
            For Each strCol As String In {"PROPERTYID", "PROPERTYNAME", "DATATYPE", "CRITERIA", "PROPERTYVALUE", "PROPERTYVALUE1", "CONDITION"}
                dtProp.Columns.Add(strCol, GetType(String))
            Next
            dtProp.Columns.Add("ADD", GetType(Object))
            dtProp.Columns.Add("MINUS", GetType(Object))
            If strProfile <> "" AndAlso strProfile <> ANY_PROFILE Then
                Dim dt As DataTable = objDB.cmdDataTable("SELECT PR.PROPERTYID, PR.PROPERTYNAME, PR.DATATYPE FROM PROFILEPROPERTIES PP INNER JOIN PROPERTIES PR ON PR.PROPERTYID = PP.PROPERTYID WHERE PP.PROFILEID = @ID ORDER BY PP.SEQUENCE",
                                                         New ArrayList From {"ID"}, New ArrayList From {strProfile})
                For Each dr As DataRow In dt.Rows
                    Dim strType As String = dr("DATATYPE").ToString
                    Dim strCrit As String = If(strType.Equals("Date", StringComparison.OrdinalIgnoreCase) OrElse strType.Equals("Numeric", StringComparison.OrdinalIgnoreCase), "=", "")
                    Dim drNew As DataRow = dtProp.NewRow
                    drNew("PROPERTYID") = dr("PROPERTYID").ToString.Trim
                    drNew("PROPERTYNAME") = dr("PROPERTYNAME")
                    drNew("DATATYPE") = strType
                    drNew("CRITERIA") = strCrit
                    drNew("PROPERTYVALUE") = ""
                    drNew("PROPERTYVALUE1") = ""
                    drNew("CONDITION") = "AND"
                    dtProp.Rows.Add(drNew)
                Next
                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.LastProperty, strProfile)
            End If
            dtProp.AcceptChanges()
            setPropGridColumns(dtProp)
            btnSearch.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function FocusedPropRow() As DataRow
        If gvProfile.FocusedRowHandle < 0 Then Return Nothing
        Return gvProfile.GetDataRow(gvProfile.FocusedRowHandle)
    End Function

    ''' <summary>
    ''' The plus of an index adds a row below for another value of it (joined by AND, the name cell
    ''' then picks AND or OR); the cross removes a row, or empties the only one.
    ''' </summary>
    Private Sub repbtn_Add_minus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles repbtn_Add_minus.Click
        Try
            Dim dr As DataRow = FocusedPropRow()
            If dr Is Nothing OrElse gvProfile.FocusedColumn Is Nothing Then Exit Sub
            Dim intIndex As Integer = dtProp.Rows.IndexOf(dr)
            If gvProfile.FocusedColumn.FieldName = "ADD" Then
                If IsDBNull(dr("ADD")) Then Exit Sub
                Dim drNew As DataRow = dtProp.NewRow
                drNew("PROPERTYID") = dr("PROPERTYID")
                drNew("DATATYPE") = dr("DATATYPE")
                drNew("CRITERIA") = dr("CRITERIA")
                drNew("PROPERTYVALUE") = ""
                drNew("PROPERTYVALUE1") = ""
                drNew("CONDITION") = "AND"
                drNew("PROPERTYNAME") = DBNull.Value
                drNew("ADD") = DBNull.Value
                drNew("MINUS") = My.Resources.icon_cross
                Dim intAt As Integer = intIndex + 1
                Do While intAt < dtProp.Rows.Count AndAlso dtProp.Rows(intAt)("PROPERTYID").ToString = dr("PROPERTYID").ToString
                    intAt += 1
                Loop
                dtProp.Rows.InsertAt(drNew, intAt)
            ElseIf gvProfile.FocusedColumn.FieldName = "MINUS" Then
                If IsDBNull(dr("ADD")) Then
                    dtProp.Rows.Remove(dr)
                Else
                    dr("PROPERTYVALUE") = ""
                    dr("PROPERTYVALUE1") = ""
                End If
            End If
            dtProp.AcceptChanges()
            gvProfile.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popbtnAnd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtnAnd.ItemClick
        SetCondition("AND")
    End Sub

    Private Sub popbtnOr_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtnOr.ItemClick
        SetCondition("OR")
    End Sub

    Private Sub SetCondition(ByVal strCondition As String)
        Dim dr As DataRow = FocusedPropRow()
        If dr Is Nothing Then Exit Sub
        dr("CONDITION") = strCondition
        gvProfile.RefreshRow(gvProfile.FocusedRowHandle)
    End Sub

    Private Sub repcmbProfCond_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles repcmbProfCond.EditValueChanged
        Dim dr As DataRow = FocusedPropRow()
        If dr IsNot Nothing Then dr("CONDITION") = Convert.ToString(DirectCast(sender, BaseEdit).EditValue).ToUpperInvariant
    End Sub

    ''' <summary>A further value's name cell shows how it joins the one above (AND / OR); a click there picks it.</summary>
    Private Sub gvProfile_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvProfile.CustomDrawCell
        If e.Column Is Nothing OrElse e.Column.FieldName <> "PROPERTYNAME" Then Exit Sub
        If IsDBNull(gvProfile.GetRowCellValue(e.RowHandle, "PROPERTYNAME")) Then
            e.DisplayText = "   " & Convert.ToString(gvProfile.GetRowCellValue(e.RowHandle, "CONDITION"))
        End If
    End Sub

    Private Sub gvProfile_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvProfile.MouseUp
        Dim hit As ViewInfo.GridHitInfo = gvProfile.CalcHitInfo(e.Location)
        If hit.InRowCell AndAlso hit.Column IsNot Nothing AndAlso hit.Column.FieldName = "PROPERTYNAME" AndAlso IsDBNull(gvProfile.GetRowCellValue(hit.RowHandle, "PROPERTYNAME")) Then
            gvProfile.FocusedRowHandle = hit.RowHandle
            popmnuConditions.ShowPopup(gdProfile.PointToScreen(e.Location))
        End If
    End Sub

    ''' <summary>Each index's value is picked by its kind: dates from the picker, numbers, list values, users and groups, or typed text.</summary>
    Private Sub gvProfile_CustomRowCellEdit(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEdit, gvProfile.CustomRowCellEditForEditing
        Try
            If e.Column Is Nothing Then Exit Sub
            If e.Column.FieldName = "ADD" OrElse e.Column.FieldName = "MINUS" Then
                e.RepositoryItem = repbtn_Add_minus
                Exit Sub
            End If
            If e.Column.FieldName <> "PROPERTYVALUE" Then Exit Sub
            Dim strType As String = Convert.ToString(gvProfile.GetRowCellValue(e.RowHandle, "DATATYPE")).ToUpperInvariant
            Dim strPropId As String = Convert.ToString(gvProfile.GetRowCellValue(e.RowHandle, "PROPERTYID"))
            Select Case strType
                Case "DATE"
                    e.RepositoryItem = reppopContainerDate
                Case "NUMERIC"
                    e.RepositoryItem = repspnedit
                Case "STATIC", "LOOKUP", "LIST"
                    If Not dslkpstatic.Tables.Contains(strPropId) Then Filldslkpstatic(strPropId)
                    replkpedit_static.DataSource = dslkpstatic.Tables(strPropId)
                    replkpedit_static.DisplayMember = "P2"
                    replkpedit_static.ValueMember = "P1"
                    replkpedit_static.NullText = ""
                    e.RepositoryItem = replkpedit_static
                Case "USER", "GROUP", "USERGROUP", "USERS"
                    If dtallusersgroups Is Nothing Then
                        dtallusersgroups = objDB.cmdDataTable("SELECT USERNAME AS P1, USERNAME AS P2 FROM USERMASTER WHERE DELFLAG = '1' UNION SELECT GROUPNAME, GROUPNAME FROM GROUPMASTER")
                    End If
                    repLkpupEdit_UG.DataSource = dtallusersgroups
                    repLkpupEdit_UG.DisplayMember = "P2"
                    repLkpupEdit_UG.ValueMember = "P1"
                    repLkpupEdit_UG.NullText = ""
                    e.RepositoryItem = repLkpupEdit_UG
                Case Else
                    e.RepositoryItem = reptxtedit
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The value picked is written to the focused index row (and kept as the value searched).</summary>
    Private Sub PostPropValue(ByVal objValue As Object)
        Dim dr As DataRow = FocusedPropRow()
        If dr Is Nothing Then Exit Sub
        Dim strValue As String = If(objValue Is Nothing OrElse IsDBNull(objValue), "", objValue.ToString)
        dr("PROPERTYVALUE") = strValue
        dr("PROPERTYVALUE1") = strValue
    End Sub

    Private Sub replkpedit_static_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles replkpedit_static.EditValueChanged, repLkpupEdit.EditValueChanged, repLkpupEdit_UG.EditValueChanged,
        repspnedit.EditValueChanged, repDateedit.EditValueChanged
        PostPropValue(DirectCast(sender, BaseEdit).EditValue)
    End Sub

    Private Sub replkpedit_static_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles replkpedit_static.Closed, repLkpupEdit.Closed, repLkpupEdit_UG.Closed
        gvProfile.PostEditor()
    End Sub

    ''' <summary>A value typed that the list lacks is searched as typed.</summary>
    Private Sub repLkpupEdit_ProcessNewValue(ByVal sender As Object, ByVal e As ProcessNewValueEventArgs) Handles repLkpupEdit.ProcessNewValue, repLkpupEdit_UG.ProcessNewValue
        If e.DisplayValue Is Nothing OrElse e.DisplayValue.ToString.Trim = "" Then Exit Sub
        blnprocessnewvaluefired = True
        PostPropValue(e.DisplayValue.ToString.Trim)
        e.Handled = True
    End Sub
#End Region

#Region "Date picker"
    Private Sub lkpdatecriteria_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpdatecriteria.EditValueChanged
        ShowDateEditors()
    End Sub

    Private Sub lkpdatecriteria_BeforePopup(ByVal sender As Object, ByVal e As EventArgs) Handles lkpdatecriteria.BeforePopup
        If lkpdatecriteria.Properties.DataSource Is Nothing AndAlso dtDateCriteria IsNot Nothing Then BindLookup(lkpdatecriteria, dtDateCriteria)
    End Sub

    Private Sub lkpdateLookupedit_BeforePopup(ByVal sender As Object, ByVal e As EventArgs) Handles lkpdateLookupedit.BeforePopup
        If lkpdateLookupedit.Properties.DataSource Is Nothing AndAlso dtdate IsNot Nothing Then BindLookup(lkpdateLookupedit, dtdate)
    End Sub

    ''' <summary>The picker opens on the criterion the cell has.</summary>
    Private Sub reppopContainerDate_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles reppopContainerDate.ButtonClick, reppopContainerDate_srch.ButtonClick
        Dim strCrit As String
        If sender Is reppopContainerDate OrElse (TypeOf sender Is BaseEdit AndAlso DirectCast(sender, BaseEdit).Parent Is gdProfile) Then
            strCrit = Convert.ToString(gvProfile.GetFocusedRowCellValue("CRITERIA"))
        Else
            strCrit = Convert.ToString(gvContentSearch.GetFocusedRowCellValue("CRITERIA"))
        End If
        lkpdatecriteria.EditValue = If(strCrit = "", "=", strCrit)
        ShowDateEditors()
    End Sub

    ''' <summary>The index row takes the date condition picked.</summary>
    Private Sub reppopContainerDate_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles reppopContainerDate.Closed
        Dim strValue As String = "", strShown As String = ""
        Dim strCrit As String = DatePicked(dtdateProf, strValue, strShown)
        Dim dr As DataRow = FocusedPropRow()
        If strCrit Is Nothing OrElse dr Is Nothing Then Exit Sub
        dr("CRITERIA") = strCrit
        dr("PROPERTYVALUE1") = strValue
        dr("PROPERTYVALUE") = strShown
        gvProfile.RefreshRow(gvProfile.FocusedRowHandle)
    End Sub

    ''' <summary>The created or modified date field takes the date condition picked.</summary>
    Private Sub reppopContainerDate_srch_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles reppopContainerDate_srch.Closed
        If gvContentSearch.FocusedRowHandle < 0 Then Exit Sub
        Dim strValue As String = "", strShown As String = ""
        Dim strCrit As String = DatePicked(dtdate, strValue, strShown)
        Dim dr As DataRow = gvContentSearch.GetDataRow(gvContentSearch.FocusedRowHandle)
        If strCrit Is Nothing OrElse dr Is Nothing Then Exit Sub
        dr("CRITERIA") = strCrit
        dr("VALUE1") = strValue
        dr("VALUE") = strShown
        gvContentSearch.RefreshRow(gvContentSearch.FocusedRowHandle)
        btnSearch.Enabled = True
    End Sub

    ''' <summary>A date field cleared by hand drops its condition.</summary>
    Private Sub reppopContainerDate_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles reppopContainerDate.EditValueChanged, reppopContainerDate_srch.EditValueChanged
        Dim objValue As Object = DirectCast(sender, BaseEdit).EditValue
        If objValue IsNot Nothing AndAlso Not IsDBNull(objValue) AndAlso objValue.ToString <> "" Then Exit Sub
        If sender Is Nothing Then Exit Sub
        Dim gv As GridView = If(DirectCast(sender, BaseEdit).Parent Is gdContentSearch, gvContentSearch, gvProfile)
        If gv.FocusedRowHandle < 0 Then Exit Sub
        Dim dr As DataRow = gv.GetDataRow(gv.FocusedRowHandle)
        If dr Is Nothing Then Exit Sub
        If gv Is gvContentSearch Then
            dr("VALUE1") = ""
            dr("CRITERIA") = ""
        Else
            dr("PROPERTYVALUE1") = ""
        End If
    End Sub
#End Region

#Region "Search fields"
    Private Sub gvContentSearch_CustomRowCellEdit(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles gvContentSearch.CustomRowCellEdit, gvContentSearch.CustomRowCellEditForEditing
        If e.Column Is Nothing OrElse e.Column.FieldName <> "VALUE" Then Exit Sub
        Select Case Convert.ToString(gvContentSearch.GetRowCellValue(e.RowHandle, "ID"))
            Case "DV0005", "DV0006"
                e.RepositoryItem = reppopContainerDate_srch
            Case "DV0007"
                e.RepositoryItem = repimagecombo
            Case Else
                e.RepositoryItem = reptxtedit
        End Select
    End Sub

    ''' <summary>The text, flag and document id fields search what is shown; a document id alone is searched by itself.</summary>
    Private Sub gvContentSearch_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvContentSearch.CellValueChanged
        If e.Column Is Nothing OrElse e.Column.FieldName <> "VALUE" Then Exit Sub
        Dim dr As DataRow = gvContentSearch.GetDataRow(e.RowHandle)
        If dr Is Nothing Then Exit Sub
        Dim strId As String = dr("ID").ToString
        If strId <> "DV0005" AndAlso strId <> "DV0006" Then dr("VALUE1") = If(e.Value Is Nothing, "", e.Value.ToString)
        blntxteditvaluechanged = False
        btnSearch.Enabled = True
    End Sub

    Private Sub gvContentSearch_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvContentSearch.CellValueChanging
        blntxteditvaluechanged = True
    End Sub

    Private Sub reptxtedit_EditValueChanging(ByVal sender As Object, ByVal e As ChangingEventArgs) Handles reptxtedit.EditValueChanging
        blntxteditvaluechanged = True
    End Sub

    ''' <summary>The wildcards typed in a search text ("*" any text, "?" one character) are marked.</summary>
    Private Sub reptxtedit_CustomHighlightText(ByVal sender As Object, ByVal e As TextEditCustomHighlightTextEventArgs) Handles reptxtedit.CustomHighlightText
        e.HighlightRanges("*", Color.Blue, Globalization.CompareOptions.None)
        e.HighlightRanges("?", Color.Blue, Globalization.CompareOptions.None)
    End Sub

    ''' <summary>A field's name gives its whole text as a tip.</summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            Dim gv As GridView = Nothing
            If e.SelectedControl Is gdContentSearch Then gv = gvContentSearch
            If e.SelectedControl Is gdProfile Then gv = gvProfile
            If gv Is Nothing Then Exit Sub
            Dim hit As ViewInfo.GridHitInfo = gv.CalcHitInfo(e.ControlMousePosition)
            If Not hit.InRowCell OrElse hit.Column Is Nothing Then Exit Sub
            Dim strText As String = gv.GetRowCellDisplayText(hit.RowHandle, hit.Column)
            If strText <> "" Then e.Info = New DevExpress.Utils.ToolTipControlInfo(hit.RowHandle.ToString & hit.Column.FieldName, strText)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub SpellChecker1_CheckCompleteFormShowing(ByVal sender As Object, ByVal e As DevExpress.XtraSpellChecker.FormShowingEventArgs) Handles SpellChecker1.CheckCompleteFormShowing
        e.Handled = True
    End Sub
#End Region

#Region "Search"
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        gvProfile.PostEditor()
        gvContentSearch.PostEditor()
        FillSearchForm(False)
    End Sub

    ''' <summary>Keeps the search (a saved search refined or edited) through the search window's saving.</summary>
    Private Sub btnSaveRefineSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveRefineSearch.Click
        gvProfile.PostEditor()
        gvContentSearch.PostEditor()
        FillSearchForm(True)
    End Sub

    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btncancel.Click
        Close()
    End Sub

    Private Function ContentValue(ByVal strId As String, ByVal strColumn As String) As String
        Dim dt As DataTable = TryCast(gdContentSearch.DataSource, DataTable)
        If dt Is Nothing Then Return ""
        Dim rows() As DataRow = dt.Select("ID='" & strId & "'")
        If rows.Length = 0 Then Return ""
        Return rows(0)(strColumn).ToString.Trim
    End Function

    ''' <summary>
    ''' Gives the search window the fields and index conditions filled in here and runs the search
    ''' in the search tab (blnSave: keeps it through the search window's saving instead).
    ''' </summary>
    Private Sub FillSearchForm(ByVal blnSave As Boolean)
        Try
            Dim frmsrch As New frmSearch(">", False, False)
            frmsrch.blnFromReport = False
            frmsrch.blnFromProfileSearch = True
            frmsrch.strreportid = ""
            frmsrch.rdoOption.SelectedIndex = 2
            frmsrch.strSearchPath(0) = "DV"
            frmsrch.strSearchPath(1) = ""
            frmsrch.btnEdit.Text = openVaultMainNodeName
            frmsrch.btnEdit.Tag = "DV"
            frmsrch.cmbsearchfor.SelectedIndex = 1
            frmsrch.chkArchive.Checked = False
            frmsrch.rdoVersion.SelectedIndex = 0

            Dim strDocId As String = ContentValue("DV0008", "VALUE")
            frmsrch.PS_DOCID = strDocId
            If strDocId = "" Then
                Dim strText As String = ContentValue("DV0001", "VALUE")
                frmsrch.cbkFileName.Checked = strText <> ""
                frmsrch.cbkDescription.Checked = strText <> ""
                frmsrch.cbkversionnote.Checked = strText <> ""
                frmsrch.ChkAnnotation.Checked = strText <> ""
                frmsrch.mruSearchText.Text = strText
                frmsrch.PS_TEXTINFILE = ContentValue("DV0004", "VALUE")
                frmsrch.cbkInsideFile.Checked = frmsrch.PS_TEXTINFILE <> ""
                frmsrch.PS_CRDTCRITERIA = ContentValue("DV0005", "CRITERIA")
                frmsrch.PS_CRDTVALUE = ContentValue("DV0005", "VALUE1")
                frmsrch.PS_MDDTCRITERIA = ContentValue("DV0006", "CRITERIA")
                frmsrch.PS_MDDTVALUE = ContentValue("DV0006", "VALUE1")
                frmsrch.cbkDate.Checked = frmsrch.PS_CRDTVALUE <> "" OrElse frmsrch.PS_MDDTVALUE <> ""
                Dim strFlag As String = ContentValue("DV0007", "VALUE")
                If strFlag <> "" Then
                    frmsrch.cbkflag.Checked = True
                    frmsrch.imgCmbFlag.EditValue = strFlag
                    frmsrch.strFlagName = strFlag
                End If

                Dim strProfile As String = Convert.ToString(lkpProfile.EditValue)
                Dim rwCounter As Integer = 0
                If dtProp IsNot Nothing AndAlso strProfile <> "" AndAlso strProfile <> ANY_PROFILE Then
                    For Each drSrch As DataRow In dtProp.Rows
                        If drSrch("PROPERTYVALUE").ToString.Trim = "" Then Continue For
                        Dim drRow As DataRow = If(rwCounter = 0 AndAlso frmsrch.dtSearchProfile.Rows.Count > 0, frmsrch.dtSearchProfile.Rows(0), frmsrch.dtSearchProfile.NewRow)
                        Dim strType As String = drSrch("DATATYPE").ToString.ToUpperInvariant
                        drRow("PROFILENAME") = strProfile
                        drRow("DATATYPE") = drSrch("DATATYPE")
                        drRow("PROPERTYNAME") = drSrch("PROPERTYID")
                        If strType = "TEXT" Then
                            drRow("CRITERIA") = "CONTAINS"
                        ElseIf strType = "STATIC" Then
                            drRow("CRITERIA") = "IS"
                            drRow("DATATYPE") = "Text"
                        ElseIf strType = "DATE" OrElse strType = "NUMERIC" Then
                            drRow("CRITERIA") = If(drSrch("CRITERIA").ToString = "", "=", drSrch("CRITERIA").ToString)
                        Else
                            drRow("CRITERIA") = "="
                        End If
                        If strType = "DATE" OrElse strType = "NUMERIC" Then
                            drRow("PROPERTYVALUE") = drSrch("PROPERTYVALUE1").ToString
                        Else
                            drRow("PROPERTYVALUE") = drSrch("PROPERTYVALUE").ToString.Trim
                        End If
                        drRow("CONDITION") = If(drSrch("CONDITION").ToString = "", "AND", drSrch("CONDITION").ToString.ToUpperInvariant)
                        If drRow.RowState = DataRowState.Detached Then frmsrch.dtSearchProfile.Rows.Add(drRow)
                        rwCounter += 1
                    Next
                    frmsrch.dtSearchProfile.AcceptChanges()
                End If
                frmsrch.chkProfileSearch.Checked = rwCounter > 0
                frmsrch.rdgProfileProp.SelectedIndex = 0
                frmsrch.gdProfilePropSearch.DataSource = frmsrch.dtSearchProfile
            End If
            blnSearchThread = False
            If blnSave Then
                frmsrch.FillSaveSearch()
            Else
                frmsrch.cmdSearch_Click(Nothing, Nothing)
            End If
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
