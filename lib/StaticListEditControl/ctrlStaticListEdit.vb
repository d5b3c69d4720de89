Imports DevExpress.XtraEditors

''' <summary>
''' The values a list (STATIC) property offers (PROPERTYVALUE). In IndexValue mode it edits the list
''' of the property strIndex; in IndexPageListValue mode the property is chosen from all list
''' properties. A typed value is added (once), the selected one removed; each change raises
''' StaticValue_Changed and Close raises btnclose_Clicked. Without a ConString the program's own
''' connection is used.
''' </summary>
Public Class ctrlStaticListEdit
    Inherits XtraUserControl

    ''' <summary>Which list is edited: the given property's, or one chosen from the list properties.</summary>
    Public Enum IndexMode
        IndexValue = 0
        IndexPageListValue = 1
    End Enum

    Public Event btnclose_Clicked()
    Public Event StaticValue_Changed()

    Private WithEvents lkpProperty As New LookUpEdit With {.Dock = DockStyle.Top}
    Private ReadOnly lstValues As New ListBoxControl With {.Dock = DockStyle.Fill}
    Private ReadOnly txtValue As New TextEdit With {.Dock = DockStyle.Bottom}
    Private WithEvents btnAdd As New SimpleButton With {.Text = "Add", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnRemove As New SimpleButton With {.Text = "Remove", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnClose As New SimpleButton With {.Text = "Close", .Dock = DockStyle.Right, .Width = 80}

    Public Property ConString As String
    Public Property StrUserID As String
    Public Property StaticIndexMode As IndexMode = IndexMode.IndexValue
    ''' <summary>The property edited in IndexValue mode.</summary>
    Public Property strIndex As String
    Public Property AppIcon As Icon
    ''' <summary>Whether a value may be picked for the host (the list is only edited here).</summary>
    Public Property ShowbtnSelect As Boolean

    Public Sub New()
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.AddRange(New Control() {btnClose, btnRemove, btnAdd})
        Controls.Add(lstValues)
        Controls.Add(lkpProperty)
        Controls.Add(txtValue)
        Controls.Add(pnlButtons)
        Size = New Size(400, 360)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConString), DVCommon.ModMain.connectionString, ConString))
    End Function

    Private Sub ctrlStaticListEdit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If DesignMode Then Exit Sub
        Try
            Using db As ParamDatabase = OpenDB()
                lkpProperty.Properties.DataSource = db.Table("SELECT PROPERTYID, PROPERTYNAME FROM PROPERTIES WHERE UPPER(DATATYPE) = @TYPE ORDER BY PROPERTYNAME", "@TYPE", "STATIC")
            End Using
            lkpProperty.Properties.DisplayMember = "PROPERTYNAME"
            lkpProperty.Properties.ValueMember = "PROPERTYID"
            lkpProperty.Enabled = (StaticIndexMode = IndexMode.IndexPageListValue)
            If StaticIndexMode = IndexMode.IndexValue Then lkpProperty.EditValue = strIndex Else FillValues()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private ReadOnly Property PropertyID As String
        Get
            If lkpProperty.EditValue Is Nothing OrElse IsDBNull(lkpProperty.EditValue) Then Return ""
            Return lkpProperty.EditValue.ToString
        End Get
    End Property

    Private Sub lkpProperty_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpProperty.EditValueChanged
        Try
            FillValues()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub FillValues()
        lstValues.Items.Clear()
        If PropertyID = "" Then Exit Sub
        Using db As ParamDatabase = OpenDB()
            For Each dr As DataRow In db.Table("SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID = @ID ORDER BY PROPERTYVALUE", "@ID", PropertyID).Rows
                lstValues.Items.Add(dr("PROPERTYVALUE").ToString)
            Next
        End Using
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try
            Dim strValue As String = txtValue.Text.Trim
            If PropertyID = "" OrElse strValue = "" Then Exit Sub
            If lstValues.Items.Cast(Of String).Any(Function(v) String.Equals(v, strValue, StringComparison.OrdinalIgnoreCase)) Then
                XtraMessageBox.Show(FindForm, "This value is listed already.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Using db As ParamDatabase = OpenDB()
                Dim pid As Object = db.Value("SELECT MAX(PID) FROM PROPERTYVALUE WHERE PROPERTYID = @ID", "@ID", PropertyID)
                db.Execute("INSERT INTO PROPERTYVALUE (PID, PROPERTYID, PROPERTYVALUE) VALUES (@PID, @ID, @VALUE)",
                           "@PID", If(pid Is Nothing, 1, CInt(pid) + 1), "@ID", PropertyID, "@VALUE", strValue)
            End Using
            txtValue.Text = ""
            FillValues()
            RaiseEvent StaticValue_Changed()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Try
            If PropertyID = "" OrElse lstValues.SelectedItem Is Nothing Then Exit Sub
            Using db As ParamDatabase = OpenDB()
                db.Execute("DELETE FROM PROPERTYVALUE WHERE PROPERTYID = @ID AND PROPERTYVALUE = @VALUE", "@ID", PropertyID, "@VALUE", lstValues.SelectedItem.ToString)
            End Using
            FillValues()
            RaiseEvent StaticValue_Changed()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        RaiseEvent btnclose_Clicked()
    End Sub

End Class
