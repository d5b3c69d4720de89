' Provides a modal dialog for editing one profile's properties through the ProfProp control. The
' constructor stores the profile id, and Load uses that id to fill ProfProp. OK closes the dialog
' only after ProfProp reports a successful save.
Imports DevExpress.XtraEditors
Imports DVCommon
#If DEBUG = False Then
Imports DVCommon.ModMain
#End If
Imports DevExpress.XtraBars

Public Class frmEditProfile

#Region "FORM Variables"
    Dim FFID As String
#End Region

#Region "FORM Functions"
    Public Sub New(ByVal FFID As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.FFID = FFID
        ' ProfProp takes the main window's scale factor so the control is sized to match it.
        ProfProp.ScaleFactor = objMain.scaleFactor
    End Sub
#End Region

#Region "Button Handlers"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Setting DialogResult closes the modal form, so a failed save leaves the dialog open
            ' with the user's edits.
            If ProfProp.save_Property(False) Then
                DialogResult = DialogResult.OK
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
#End Region

#Region "Load form"
    Private Sub frmEditProfile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ShowProfile(FFID)
        Catch ex As Exception
            WriteLogError(LogLocation.Local, ex)
        End Try
    End Sub
    Private Sub ShowProfile(ByVal FileID As String)
        Try
            ' ProfProp is cleared before this profile's data is loaded and editing is enabled.
            ProfProp.clear_lkpProfile(strUserId, connectionString)
            ProfProp.GetLookupData(FileID, True, False)
            ProfProp.AllowEdit = True
            If ProfProp.dtProp.Rows.Count > 0 Then
                ' Text is used as a format string, so a {0} in the caption becomes the profile
                ' name; with no rows the caption stays unchanged.
                Text = String.Format(Text, ProfProp.dtProp.Rows(0)("PROFILENAME"))
            End If
        Catch
            WriteLog("Error in loading profile property")
        End Try
    End Sub
#End Region


End Class
