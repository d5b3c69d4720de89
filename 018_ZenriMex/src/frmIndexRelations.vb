' Dialog around the embedded objIndexRelations component. The constructor calls its
' CreateDBConnection with the global strUserId and connection string, then passes in the profile
' id, open mode, relation id and the three data tables. The component's save and cancel events
' close the form with OK or Cancel, which is how the caller learns the outcome.
Imports DevExpress.Utils
Imports MelraNexMail
Imports DVCommon
Public Class frmIndexRelations

    Public Sub New(ByVal profid As String, ByVal dtprop As DataTable, ByVal dtIndexRelations As DataTable, ByVal opmode As Mode, ByVal strIRid As String, ByVal dtExternal_table As DataTable)
        ' This call is designer required
        InitializeComponent()
        objIndexRelations.CalledFrom = 0
        objIndexRelations.CreateDBConnection(strUserId, connectionString)
        objIndexRelations.OpenMode = opmode
        objIndexRelations.IndexRelationID = strIRid
        objIndexRelations.Profileid = profid
        objIndexRelations.dtProp = dtprop
        objIndexRelations.dtIndexRelations = dtIndexRelations
        objIndexRelations.dt_ExternalTable = dtExternal_table
    End Sub
    ''' <summary>
    ''' Create is 0 and Modify is 1, and the chosen value goes straight into OpenMode.
    ''' </summary>
    Public Enum Mode
        Create = 0
        Modify = 1

    End Enum
    Private Sub frmIndexRelations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub objIndexRelations_Cancel_button_clicked(sender As Object, e As EventArgs) Handles objIndexRelations.Cancel_button_clicked
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub objIndexRelations_Save_button_clicked(sender As Object, e As EventArgs) Handles objIndexRelations.Save_button_clicked
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
