Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' A workflow list of the main window, in the selected tab: the running workflows whose current
''' step waits on the user (assigned to me), those the user started or took part in (participated
''' by me), or those the user manages, all for an administrator (managing and watching). The
''' focused workflow's step shows in the bottom panel.
''' </summary>
Public Class clsWorkflow

    Public Enum WFFillMode
        AssignedToMe = 0
        ParticipatedByMe = 1
        ManagingAndWatching = 2
    End Enum

    Private WithEvents gdWorkflow As GridControl
    Private WithEvents gvWorkflow As GridView
    Private ReadOnly mode As WFFillMode

    Public Sub New(ByVal fillMode As WFFillMode)
        mode = fillMode
        gdWorkflow = New GridControl
        gvWorkflow = New GridView(gdWorkflow)
        gdWorkflow.Name = "gdExplorer"
        gvWorkflow.Name = "gvExplorer"
        gdWorkflow.MainView = gvWorkflow
        gdWorkflow.Dock = DockStyle.Fill
        gvWorkflow.OptionsBehavior.Editable = False
        gvWorkflow.OptionsView.ShowGroupPanel = False
        objMain.tcmain.SelectedTabPage.Controls.Add(gdWorkflow)
        Dim dt As DataTable = WorkflowTable(fillMode)
        gdWorkflow.DataSource = dt
        gvWorkflow.PopulateColumns()
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvWorkflow.Columns
            Select Case col.FieldName
                Case "WFNAME" : col.Caption = "Workflow"
                Case "STEPNAME" : col.Caption = "Current step"
                Case "INITIATEDBYNAME" : col.Caption = "Started by"
                Case "INITIATEDATE" : col.Caption = "Started"
                Case "DUEDATE" : col.Caption = "Due"
                Case "PARTICIPANTNAMES" : col.Caption = "Waiting on"
                Case Else : col.Visible = False
            End Select
        Next
        gvWorkflow.BestFitColumns()
        objMain.gvActiveView = gvWorkflow
        objMain.ActiveTable = dt
    End Sub

    ''' <summary>
    ''' The running workflows of a list: INSTANCEID, WFID, WFNAME, STEPNAME of the current pass,
    ''' PARTICIPANTNAMES, DUEDATE, DOCIDS, INITIATEDBYNAME, INITIATEDATE, PRIORITY, and WFID again
    ''' for the workflow filter of the tool bar.
    ''' </summary>
    Public Shared Function WorkflowTable(ByVal fillMode As WFFillMode) As DataTable
        Dim strSql As String = "SELECT M.INSTANCEID, M.WFID, W.WFNAME, S.STEPNAME, D.PARTICIPANTNAMES, D.DUEDATE, M.DOCIDS, U.USERNAME AS INITIATEDBYNAME, M.INITIATEDATE, M.PRIORITY " &
            "FROM WFINSTANCEMASTER M JOIN WFMASTER W ON W.WFID=M.WFID LEFT JOIN WFINSTANCEDDETAILS D ON D.PROCESSID=M.PROCESSID " &
            "LEFT JOIN WFSTEPS S ON S.STEPID=M.CURRENTSTEP LEFT JOIN USERMASTER U ON U.USERID=M.INITIATEDBY WHERE M.COMPLETED=0 AND M.CANCELLED=0 AND "
        Dim strUser As String = "%," & strUserId & ",%"
        Select Case fillMode
            Case WFFillMode.AssignedToMe
                strSql &= "D.COMPLETED=0 AND ','+D.PARTICIPANTS+',' LIKE @P0"
            Case WFFillMode.ParticipatedByMe
                strSql &= "(M.INITIATEDBY=@P1 OR EXISTS (SELECT 1 FROM WFINSTANCEDDETAILS P WHERE P.INSTANCEID=M.INSTANCEID AND ','+P.PARTICIPANTS+',' LIKE @P0))"
            Case Else
                If blnIsAdmin Then
                    strSql &= "1=1"
                Else
                    strSql &= "(','+M.MANAGERS+',' LIKE @P0 OR ','+W.MANAGERS+',' LIKE @P0)"
                End If
        End Select
        Dim dt As DataTable = DbTable(strSql & " ORDER BY M.INITIATEDATE DESC", strUser, strUserId)
        dt.TableName = "WORKFLOW"
        Return dt
    End Function

    ''' <summary>The focused workflow's step is shown in the bottom panel.</summary>
    Private Sub gvWorkflow_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvWorkflow.FocusedRowChanged
        Try
            If objMain.PnlBottom.Visible Then objMain.FillWorkflowBottomTab(gvWorkflow)
            objMain.BarStaticLeftPane.Caption = gvWorkflow.SelectedRowsCount & " " & My.Resources.App_Total_ObjSelected
            objMain.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & gvWorkflow.DataRowCount
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

End Class
