' Hosts the static list editing control in a centered window and gives it a database connection,
' the current user and an index mode before it is shown. The window size is stored per user under
' tag code 140 as a "width,height" string. It is restored on load and written back on closing. A
' change in the control's values raises a flag on the main form's right panel.
Imports DVCommon

Public Class frmStaticListEdit

    Sub New()
        MyBase.New()

        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen

        LoadApplicationIcon(Me)
        ' The connection string is built from the shared server, database and decrypted password
        ' settings; the same call appears in both constructors, so any change to connection
        ' settings must be made in each.
        Dim connString = GetSQLConnectionStringBuilder(strDBServerName, "DVSBSA", DecryptString(dbPwd), dbName, "True", "True", Nothing, Nothing, "True")
        CtrlStaticListEdit1.ConString = connString
        CtrlStaticListEdit1.StrUserID = strUserId

        CtrlStaticListEdit1.StaticIndexMode = StaticListEditControl.ctrlStaticListEdit.IndexMode.IndexPageListValue
        CtrlStaticListEdit1.AppIcon = Me.Icon

    End Sub

    ''' <summary>
    ''' An indexmode of 0 gives the same page list mode as the parameterless constructor; any other
    ''' value switches to the value mode, and strindex is handed to the control as its index.
    ''' </summary>
    Sub New(ByVal indexmode As Integer, ByVal strindex As String)
        MyBase.New()

        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterScreen

        LoadApplicationIcon(Me)
        Dim connString = GetSQLConnectionStringBuilder(strDBServerName, "DVSBSA", DecryptString(dbPwd), dbName, "True", "True", Nothing, Nothing, "True")
        CtrlStaticListEdit1.ConString = connString
        CtrlStaticListEdit1.StrUserID = strUserId

        If (indexmode = 0) Then
            CtrlStaticListEdit1.StaticIndexMode = StaticListEditControl.ctrlStaticListEdit.IndexMode.IndexPageListValue
        Else
            CtrlStaticListEdit1.StaticIndexMode = StaticListEditControl.ctrlStaticListEdit.IndexMode.IndexValue
            CtrlStaticListEdit1.strIndex = strindex
        End If

        CtrlStaticListEdit1.AppIcon = Me.Icon

    End Sub

    Private Sub frmStaticListEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim val As String = objUserDefaults.GetTagCodeValue(strUserId, 140, Nothing)
            ' This expects "width,height", so "800,600" gives an 800 by 600 window; a missing
            ' value, a missing comma or non-numeric text throws here, gets logged, and the
            ' designer size stays.
            Dim width As Integer = CInt(val.Split(",")(0))
            Dim height As Integer = CInt(val.Split(",")(1))
            Me.Size = New System.Drawing.Size(width, height)

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub CtrlStaticListEdit1_btnclose_Clicked() Handles CtrlStaticListEdit1.btnclose_Clicked
        Me.Close()
    End Sub

    Private Sub CtrlStaticListEdit1_StaticValue_Changed() Handles CtrlStaticListEdit1.StaticValue_Changed
        Try
            ' Any change to the static values sets ClearDSLKP on the main form's right panel; a
            ' failure is logged instead of interrupting the edit.
            objMain.ProfPropRightPanel.ClearDSLKP = True

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub frmStaticListEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The size is written in the same "width,height" format that the Load handler splits
            ' on the comma, so the two must stay in step.
            Dim size As String = Me.Size.Width.ToString & "," & Me.Size.Height.ToString
            objUserDefaults.SetTagCodeValue(140, size)

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
