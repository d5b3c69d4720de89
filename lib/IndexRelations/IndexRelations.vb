Imports DevExpress.XtraEditors

''' <summary>
''' One index relation of a profile: the values offered for a property are those already filed
''' with the value chosen for the property it depends on. The two properties are picked from dtProp
''' (PROPERTYID and its name); Save checks them and writes the relation into dt_ExternalTable (the
''' profile's external lookups: a new row in Create mode, the row IndexRelationID in Modify mode)
''' with the lookup query, then raises Save_button_clicked; Cancel raises Cancel_button_clicked.
''' The host saves the tables with the profile.
''' </summary>
Public Class IndexRelations
    Inherits XtraUserControl

    ''' <summary>The window the control is opened from (0: the profile dialog).</summary>
    Public Enum UsedAt
        Profile = 0
    End Enum

    ''' <summary>Whether a relation is made or changed.</summary>
    Public Enum Mode
        Create = 0
        Modify = 1
    End Enum

    Public Event Save_button_clicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Cancel_button_clicked(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly lkpProperty As New LookUpEdit
    Private ReadOnly lkpDependsOn As New LookUpEdit
    Private WithEvents btnSave As New SimpleButton With {.Text = "Save", .Dock = DockStyle.Right, .Width = 80}
    Private WithEvents btnCancel As New SimpleButton With {.Text = "Cancel", .Dock = DockStyle.Right, .Width = 80}

    Public Property CalledFrom As UsedAt
    Public Property OpenMode As Mode
    Public Property IndexRelationID As String
    Public Property Profileid As String
    ''' <summary>The profile's properties (PROPERTYID and its name).</summary>
    Public Property dtProp As DataTable
    ''' <summary>The profile's relations as the host lists them.</summary>
    Public Property dtIndexRelations As DataTable
    ''' <summary>The profile's external lookups (EXT_PROFILE_DETAIL rows) the relation is kept in.</summary>
    Public Property dt_ExternalTable As DataTable
    Public Property ObjDB As DBOperation.clsSQLDBOperation

    Public Sub New()
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each row As Object() In {New Object() {"Property", lkpProperty}, New Object() {"Depends on", lkpDependsOn}}
            tbl.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tbl.Controls.Add(New Label With {.Text = CStr(row(0)), .AutoSize = True, .Anchor = AnchorStyles.Left})
            CType(row(1), Control).Dock = DockStyle.Fill
            tbl.Controls.Add(CType(row(1), Control))
        Next
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.AddRange(New Control() {btnSave, btnCancel})
        Controls.Add(tbl)
        Controls.Add(pnlButtons)
        Size = New Size(380, 120)
    End Sub

    ''' <summary>Opens the host's database connection (ObjDB) for the user working.</summary>
    Public Sub CreateDBConnection(ByVal strUserID As String, ByVal strConnectionString As String)
        ObjDB = New DBOperation.clsSQLDBOperation(strConnectionString)
    End Sub

    Private Sub IndexRelations_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If DesignMode OrElse dtProp Is Nothing Then Exit Sub
        Try
            Dim strName As String = If(dtProp.Columns.Contains("PROPERTY NAME"), "PROPERTY NAME", If(dtProp.Columns.Contains("PROPERTYNAME"), "PROPERTYNAME", "PROPERTYID"))
            For Each lkp As LookUpEdit In {lkpProperty, lkpDependsOn}
                lkp.Properties.DataSource = dtProp.Copy
                lkp.Properties.DisplayMember = strName
                lkp.Properties.ValueMember = "PROPERTYID"
            Next
            Dim dr As DataRow = RelationRow()
            If dr IsNot Nothing Then
                lkpProperty.EditValue = dr("PROPERTYIDS").ToString
                lkpDependsOn.EditValue = dr("DEPENDENTON").ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The row of the relation changed (Modify mode), Nothing otherwise.</summary>
    Private Function RelationRow() As DataRow
        If OpenMode <> Mode.Modify OrElse dt_ExternalTable Is Nothing OrElse String.IsNullOrEmpty(IndexRelationID) Then Return Nothing
        Return dt_ExternalTable.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) r.RowState <> DataRowState.Deleted AndAlso r("ID").ToString = IndexRelationID)
    End Function

    Private Shared Function Chosen(ByVal lkp As LookUpEdit) As String
        If lkp.EditValue Is Nothing OrElse IsDBNull(lkp.EditValue) Then Return ""
        Return lkp.EditValue.ToString
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If SaveRelation() Then RaiseEvent Save_button_clicked(Me, EventArgs.Empty)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Writes the relation into dt_ExternalTable; False (with a message) when the choice is not whole.</summary>
    Friend Function SaveRelation() As Boolean
        Dim strProperty As String = Chosen(lkpProperty)
        Dim strDependsOn As String = Chosen(lkpDependsOn)
        If strProperty = "" OrElse strDependsOn = "" OrElse strProperty = strDependsOn Then
            XtraMessageBox.Show(FindForm, "Please choose a property and another property it depends on.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Dim dr As DataRow = RelationRow()
        If dr Is Nothing Then
            dr = dt_ExternalTable.NewRow()
            dr("ID") = Guid.NewGuid().ToString
            If dt_ExternalTable.Columns.Contains("PROFILEID") Then dr("PROFILEID") = Profileid
            dt_ExternalTable.Rows.Add(dr)
        End If
        dr("PROPERTYIDS") = strProperty
        dr("DEPENDENTON") = strDependsOn
        ' The same lookup the profile dialog keeps for a relation: {value} stands for the value chosen
        ' for the property depended on.
        dr("QUERY") = "SELECT DISTINCT FP2.PROPERTYVALUE FROM  FILEPROPERTIES FP1 INNER JOIN FILEPROPERTIES FP2 ON FP1.FILEID= FP2.FILEID INNER JOIN CONTAINER F ON F.FILEID=FP1.FILEID" &
                      " WHERE FP1.PROPERTYVALUE='{" & strDependsOn.Replace("'", "''") & "}' AND FP2.PROPERTYID='" & strProperty.Replace("'", "''") & "' AND F.PROFID='" & If(Profileid, "").Replace("'", "''") & "'"
        dr("INDEXRELATION") = True
        If dt_ExternalTable.Columns.Contains("INDEXTYPE") Then dr("INDEXTYPE") = 1
        Return True
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RaiseEvent Cancel_button_clicked(Me, EventArgs.Empty)
    End Sub

End Class
