' Shows record series loaded from the database in a grid and hands the one a user double-clicks
' back to the hosting code. FillRecordSeries must run first. It reloads the RECORDSERIES table
' into dsRecSeries, links each series to its parent, binds and lays out the grid, and replaces
' dtRecordSeries with an empty ten-column table from createTableRS. A double-click then copies the
' focused row into the GetRS properties and into dtRecordSeries as its only row. It raises
' gridRecordSeries_DoubleClick so listeners can read either, and then hides the control.
Imports DVCommon

Public Class RTNRecordSeries
    ''' <summary>
    ''' Public so callers can read the loaded RECORDSERIES table and its SERIESIDANDPARENT relation;
    ''' the same DataSet is reused across reloads rather than replaced.
    ''' </summary>
    Public dsRecSeries As New DataSet
    ''' <summary>
    ''' Raised after the selection has been copied into the properties and dtRecordSeries, passing
    ''' on the grid's sender and event arguments.
    ''' </summary>
    Public Event gridRecordSeries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Starts with no columns, so until FillRecordSeries swaps in the createTableRS table, the
    ''' ten-value Rows.Add in the double-click handler throws and the event is not raised.
    ''' </summary>
    Public dtRecordSeries As New DataTable
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Column order here is the positional order the double-click handler uses in Rows.Add, so
    ''' adding, removing or reordering a column means changing that call too. If an exception is
    ''' caught, the function returns Nothing.
    ''' </summary>
    Private Function createTableRS() As DataTable
        Try
            Dim dtRecordSeries As DataTable = New DataTable("RCDSERIES")
            Dim dcRCDSERIES(10) As DataColumn
            dcRCDSERIES(0) = New DataColumn("SERIESID", Type.GetType("System.String"))
            dcRCDSERIES(1) = New DataColumn("SERIESPARENTID", Type.GetType("System.String"))
            dcRCDSERIES(2) = New DataColumn("SERIESTITLE", Type.GetType("System.String"))
            dcRCDSERIES(3) = New DataColumn("SERIESDESC", Type.GetType("System.String"))
            dcRCDSERIES(4) = New DataColumn("DURATIONTYPE", Type.GetType("System.String"))
            ' DURATION is Int16 in this table, while GetRSDuration holds an Integer.
            dcRCDSERIES(5) = New DataColumn("DURATION", Type.GetType("System.Int16"))
            dcRCDSERIES(6) = New DataColumn("BASEDATEREQUIRED", Type.GetType("System.Boolean"))
            dcRCDSERIES(7) = New DataColumn("BASEDATELABEL", Type.GetType("System.String"))
            dcRCDSERIES(8) = New DataColumn("YEARLABEL", Type.GetType("System.String"))
            dcRCDSERIES(9) = New DataColumn("ALLOWBASEDATECHANGE", Type.GetType("System.Boolean"))
            dtRecordSeries.Columns.AddRange(dcRCDSERIES)
            createTableRS = dtRecordSeries
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Public Sub FillRecordSeries()
        Try
            ' Each call replaces the shared parameter lists with a single SERIESID entry valued 0
            ' before the stored procedure call.
            arrParam = New ArrayList()
            arrValue = New ArrayList()
            arrParam.Add("SERIESID")
            arrValue.Add(0)
            ' The relation goes first because a DataSet will not remove a table that still takes
            ' part in a relation; the table's constraints are then cleared for the same reason.
            If dsRecSeries.Relations.Contains("SERIESIDANDPARENT") Then dsRecSeries.Relations.Remove("SERIESIDANDPARENT")
            If dsRecSeries.Tables.Contains("RECORDSERIES") Then
                dsRecSeries.Tables("RECORDSERIES").Constraints.Clear()
                dsRecSeries.Tables.Remove("RECORDSERIES")
            End If
            objDB.storeProcedureDataset("RTNGETRECORDSERIES", dsRecSeries, arrParam, arrValue, "RECORDSERIES", Nothing)

            ' The relation is built on the freshly filled table, so if the fill leaves no
            ' RECORDSERIES table or these columns are missing, the exception skips binding and
            ' createTableRS.
            Dim column1 As DataColumn = dsRecSeries.Tables("RECORDSERIES").Columns("SERIESID")
            Dim column2 As DataColumn = dsRecSeries.Tables("RECORDSERIES").Columns("SERIESPARENTID")

            ' With constraints on by default, this relation needs every SERIESID to be unique and
            ' every non-null SERIESPARENTID to match an existing SERIESID. Any earlier relation and
            ' table are removed before the fill above, so a later call rebuilds them.
            dsRecSeries.Relations.Add("SERIESIDANDPARENT", column1, column2)
            ' Binding comes before GridColumnsSettings because the view's columns are looked up by
            ' the field names of the bound table.
            gdRecordSeries.DataSource = dsRecSeries.Tables("RECORDSERIES")
            GridColumnsSettings()
            ' Recreated on every reload so it has the columns the double-click handler fills, and
            ' any earlier selection row is dropped.
            dtRecordSeries = createTableRS()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Hides the six key and flag columns and shows title, duration, year label and description in
    ''' that order. Captions do not follow field names: DURATION shows as Time and YEARLABEL as
    ''' Duration. Any exception stops the remaining settings at that point.
    ''' </summary>
    Private Sub GridColumnsSettings()
        Try
            gvRecordSeries.Columns("SERIESID").Visible = False
            gvRecordSeries.Columns("SERIESPARENTID").Visible = False
            gvRecordSeries.Columns("BASEDATEREQUIRED").Visible = False
            gvRecordSeries.Columns("BASEDATELABEL").Visible = False
            gvRecordSeries.Columns("DURATIONTYPE").Visible = False
            gvRecordSeries.Columns("ALLOWBASEDATECHANGE").Visible = False
            gvRecordSeries.Columns("SERIESTITLE").VisibleIndex = 1
            gvRecordSeries.Columns("DURATION").VisibleIndex = 2
            gvRecordSeries.Columns("YEARLABEL").VisibleIndex = 3
            gvRecordSeries.Columns("SERIESDESC").VisibleIndex = 4
            gvRecordSeries.Columns("SERIESTITLE").Caption = "Title"
            gvRecordSeries.Columns("SERIESDESC").Caption = "Description"
            gvRecordSeries.Columns("DURATION").Caption = "Time"
            gvRecordSeries.Columns("YEARLABEL").Caption = "Duration"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Each GetRS property is set within this class only by the double-click handler and is exposed
    ''' for listeners of gridRecordSeries_DoubleClick.
    ''' </summary>
    Private _GetRSId As String
    Public Property GetRSId() As String
        Get
            Return _GetRSId
        End Get
        Set(ByVal Value As String)
            _GetRSId = Value
        End Set
    End Property
    Private _GetRSPid As String
    Public Property GetRSPid() As String
        Get
            Return _GetRSPid
        End Get
        Set(ByVal Value As String)
            _GetRSPid = Value
        End Set
    End Property
    Private _GetRSTitle As String
    Public Property GetRSTitle() As String
        Get
            Return _GetRSTitle
        End Get
        Set(ByVal Value As String)
            _GetRSTitle = Value
        End Set
    End Property
    Private _GetRSDesc As String
    Public Property GetRSDesc() As String
        Get
            Return _GetRSDesc
        End Get
        Set(ByVal Value As String)
            _GetRSDesc = Value
        End Set
    End Property
    Private _GetRSDurationType As String
    Public Property GetRSDurationType() As String
        Get
            Return _GetRSDurationType
        End Get
        Set(ByVal Value As String)
            _GetRSDurationType = Value
        End Set
    End Property
    Private _GetRSDuration As Integer
    Public Property GetRSDuration() As Integer
        Get
            Return _GetRSDuration
        End Get
        Set(ByVal Value As Integer)
            _GetRSDuration = Value
        End Set
    End Property
    Private _GetRSBasedateRequired As Boolean
    Public Property GetRSBasedateRequired() As Boolean
        Get
            Return _GetRSBasedateRequired
        End Get
        Set(ByVal Value As Boolean)
            _GetRSBasedateRequired = Value
        End Set
    End Property
    Private _GetRSBaseDateLabel As String
    Public Property GetRSBaseDateLabel() As String
        Get
            Return _GetRSBaseDateLabel
        End Get
        Set(ByVal Value As String)
            _GetRSBaseDateLabel = Value
        End Set
    End Property
    Private _GetRSYearLabel As String
    Public Property GetRSYearLabel() As String
        Get
            Return _GetRSYearLabel
        End Get
        Set(ByVal Value As String)
            _GetRSYearLabel = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the ALLOWBASEDATECHANGE Boolean as text, so after a double-click it reads "True" or
    ''' "False", unlike GetRSBasedateRequired, which keeps a Boolean.
    ''' </summary>
    Private _GetRSAllowBasedate As String
    Public Property GetRSAllowBasedate() As String
        Get
            Return _GetRSAllowBasedate
        End Get
        Set(ByVal Value As String)
            _GetRSAllowBasedate = Value
        End Set
    End Property

    Private Sub gvRecordSeries_DoubleClick(sender As System.Object, e As System.EventArgs) Handles gvRecordSeries.DoubleClick
        Try
            ' Values come from the focused row. Only parent id, description and base date label
            ' map DBNull to an empty string, so a null in any other column makes its conversion
            ' throw and the event is not raised.
            GetRSId = gvRecordSeries.GetFocusedRowCellValue("SERIESID")
            GetRSPid = IIf(gvRecordSeries.GetFocusedRowCellValue("SERIESPARENTID") Is DBNull.Value, "", gvRecordSeries.GetFocusedRowCellValue("SERIESPARENTID"))
            GetRSTitle = gvRecordSeries.GetFocusedRowCellValue("SERIESTITLE")
            GetRSDesc = IIf(gvRecordSeries.GetFocusedRowCellValue("SERIESDESC") Is DBNull.Value, "", gvRecordSeries.GetFocusedRowCellValue("SERIESDESC"))
            GetRSDurationType = gvRecordSeries.GetFocusedRowCellValue("DURATIONTYPE")
            GetRSDuration = gvRecordSeries.GetFocusedRowCellValue("DURATION")
            GetRSBasedateRequired = gvRecordSeries.GetFocusedRowCellValue("BASEDATEREQUIRED")
            GetRSBaseDateLabel = IIf(gvRecordSeries.GetFocusedRowCellValue("BASEDATELABEL") Is DBNull.Value, "", gvRecordSeries.GetFocusedRowCellValue("BASEDATELABEL"))
            GetRSYearLabel = gvRecordSeries.GetFocusedRowCellValue("YEARLABEL")
            GetRSAllowBasedate = gvRecordSeries.GetFocusedRowCellValue("ALLOWBASEDATECHANGE")


            ' The focused SERIESID is looked up again in the bound table to copy the full row. The
            ' relation keeps SERIESID unique, so at most one row matches, and an empty match makes
            ' objRow(0) throw before the event.
            Dim objRow As DataRow() = dsRecSeries.Tables("RECORDSERIES").Select("SERIESID= '" & gvRecordSeries.GetFocusedRowCellValue("SERIESID") & "'")
            ' Clearing first keeps exactly one row, the current selection, in dtRecordSeries.
            dtRecordSeries.Rows.Clear()
            dtRecordSeries.Rows.Add(objRow(0)("SERIESID"), objRow(0)("SERIESPARENTID"), objRow(0)("SERIESTITLE"), objRow(0)("SERIESDESC"), objRow(0)("DURATIONTYPE"), objRow(0)("DURATION"), objRow(0)("BASEDATEREQUIRED"), objRow(0)("BASEDATELABEL"), objRow(0)("YEARLABEL"), objRow(0)("ALLOWBASEDATECHANGE"))
            ' Raised only after both the properties and dtRecordSeries hold the selection, so
            ' handlers can read either; the control is hidden only after handlers return.
            RaiseEvent gridRecordSeries_DoubleClick(sender, e)
            Me.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gdRecordSeries_Click(sender As System.Object, e As System.EventArgs) Handles gdRecordSeries.Click

    End Sub
End Class
