Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The archive and delete policies (ARCHIVEDELETEPOLICY): which folder's files are archived or
''' deleted how many days after they were created or modified, and below, the files of the focused
''' policy that are due now. In the server manager a policy is added for a chosen folder or the
''' focused one removed; the client only reads them. FillArchive reads them; without a
''' ConnectionString the program's own connection is used.
''' </summary>
Public Class ctlArchive
    Inherits XtraUserControl

    Private ReadOnly gdPolicy As GridControl
    Private WithEvents gvPolicy As GridView
    Private ReadOnly gdDue As GridControl
    Private ReadOnly gvDue As GridView
    Private ReadOnly pnlEdit As New PanelControl With {.Dock = DockStyle.Top, .Height = 32}
    Private ReadOnly lkpFolder As New LookUpEdit With {.Width = 180}
    Private ReadOnly cmbAction As New ComboBoxEdit With {.Width = 80}
    Private ReadOnly spnDays As New SpinEdit With {.Width = 60}
    Private ReadOnly cmbBasis As New ComboBoxEdit With {.Width = 90}
    Private WithEvents btnAdd As New SimpleButton With {.Text = "Add", .Width = 60}
    Private WithEvents btnDelete As New SimpleButton With {.Text = "Remove", .Width = 70}

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt = UseAt.Server
    Public Property UserID As String

    Public Sub New()
        gdPolicy = New GridControl With {.Dock = DockStyle.Fill}
        gvPolicy = New GridView(gdPolicy)
        gdPolicy.MainView = gvPolicy
        gdDue = New GridControl With {.Dock = DockStyle.Bottom, .Height = 160}
        gvDue = New GridView(gdDue)
        gdDue.MainView = gvDue
        For Each gv As GridView In {gvPolicy, gvDue}
            gv.OptionsView.ShowGroupPanel = False
            gv.OptionsBehavior.Editable = False
        Next
        cmbAction.Properties.Items.AddRange(New Object() {"Archive", "Delete"})
        cmbAction.SelectedIndex = 0
        cmbBasis.Properties.Items.AddRange(New Object() {"Created", "Modified"})
        cmbBasis.SelectedIndex = 0
        spnDays.Properties.MinValue = 1
        spnDays.Properties.MaxValue = 36500
        spnDays.Value = 365
        Dim flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        flow.Controls.AddRange(New Control() {lkpFolder, cmbAction, New Label With {.Text = "after days", .AutoSize = True}, spnDays, cmbBasis, btnAdd, btnDelete})
        pnlEdit.Controls.Add(flow)
        Controls.Add(gdPolicy)
        Controls.Add(pnlEdit)
        Controls.Add(gdDue)
        Size = New Size(640, 420)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
    End Function

    ''' <summary>Reads the policies (and, in the server manager, the folders one can be set on).</summary>
    Public Sub FillArchive()
        Try
            pnlEdit.Visible = (ControlUseAt = UseAt.Server)
            Using db As ParamDatabase = OpenDB()
                If ControlUseAt = UseAt.Server Then
                    lkpFolder.Properties.DataSource = db.Table("SELECT FOLDERID, FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERDELETEFLAG = @FLAG ORDER BY FOLDERNAME", "@FLAG", "N")
                    lkpFolder.Properties.DisplayMember = "FOLDERNAME"
                    lkpFolder.Properties.ValueMember = "FOLDERID"
                End If
                gdPolicy.DataSource = db.Table("SELECT P.POLICYID, F.FOLDERNAME AS FOLDER, " &
                    "CASE WHEN P.POLICYACTION = 1 THEN 'Delete' ELSE 'Archive' END AS ACTION, P.AFTERDAYS, " &
                    "CASE WHEN P.DATEBASIS = 1 THEN 'Modified' ELSE 'Created' END AS BASIS, P.FOLDERID, P.DATEBASIS " &
                    "FROM ARCHIVEDELETEPOLICY P LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID = P.FOLDERID ORDER BY F.FOLDERNAME")
            End Using
            gvPolicy.PopulateColumns()
            For Each strCol As String In {"POLICYID", "FOLDERID", "DATEBASIS"}
                gvPolicy.Columns(strCol).Visible = False
            Next
            FillDue()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The files of the focused policy's folder whose date is older than its days.</summary>
    Private Sub FillDue()
        Dim dr As DataRow = gvPolicy.GetFocusedDataRow()
        If dr Is Nothing Then
            gdDue.DataSource = Nothing
            Exit Sub
        End If
        Dim strDate As String = If(CInt(dr("DATEBASIS")) = 1, "FILEMODIFIEDDATE", "FILECREATEDDATE")
        Using db As ParamDatabase = OpenDB()
            gdDue.DataSource = db.Table("SELECT FILEID, FILENAME, FILECREATEDDATE, FILEMODIFIEDDATE FROM CONTAINER " &
                "WHERE FOLDERID = @FOLDERID AND FILEDELETEFLAG = @FLAG AND " & strDate & " < @DUE ORDER BY FILENAME",
                "@FOLDERID", dr("FOLDERID"), "@FLAG", "N", "@DUE", Date.Now.AddDays(-CInt(dr("AFTERDAYS"))))
        End Using
        gvDue.PopulateColumns()
        gvDue.Columns("FILEID").Visible = False
    End Sub

    Private Sub gvPolicy_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvPolicy.FocusedRowChanged
        Try
            FillDue()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try
            If lkpFolder.EditValue Is Nothing OrElse IsDBNull(lkpFolder.EditValue) OrElse lkpFolder.EditValue.ToString = "" Then
                XtraMessageBox.Show(FindForm, "Please choose a folder.", strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Using db As ParamDatabase = OpenDB()
                db.Execute("INSERT INTO ARCHIVEDELETEPOLICY (FOLDERID, POLICYACTION, AFTERDAYS, DATEBASIS, CREATEDBY, CREATEDDATE) VALUES (@FOLDERID, @ACTION, @DAYS, @BASIS, @BY, @DATE)",
                           "@FOLDERID", lkpFolder.EditValue.ToString, "@ACTION", cmbAction.SelectedIndex, "@DAYS", CInt(spnDays.Value),
                           "@BASIS", cmbBasis.SelectedIndex, "@BY", If(String.IsNullOrEmpty(UserID), strUserId, UserID), "@DATE", Date.Now)
            End Using
            FillArchive()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Try
            Dim dr As DataRow = gvPolicy.GetFocusedDataRow()
            If dr Is Nothing Then Exit Sub
            Using db As ParamDatabase = OpenDB()
                db.Execute("DELETE FROM ARCHIVEDELETEPOLICY WHERE POLICYID = @ID", "@ID", dr("POLICYID"))
            End Using
            FillArchive()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
