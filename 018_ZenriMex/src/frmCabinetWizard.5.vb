' Part of a wizard form that keeps the section grid, profile list, folder-template lookup and
' folder-icon panel in step with user actions. The section grid drives two things: whether the
' edit and remove buttons are enabled, and a rule that at most one row other than the focused one
' keeps DEFAULTSECTION set to "1". Profile creation and section editing both check an application
' right first. Profile creation then reloads the profile data before refilling the fields. Most
' handlers catch every exception and write it to the log, and show it only when show_error is set.
Imports DVCommon
Imports DevExpress.XtraEditors

Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' All three section buttons follow one flag: any row in gvSection enables them, and an empty
    ''' grid disables them all, so edit and remove can never act on an empty grid.
    ''' </summary>
    Private Sub SectionButtonEnableDisable()
        Try
            Dim blnEnable As Boolean
            If gvSection.RowCount > 0 Then
                blnEnable = True
            Else
                blnEnable = False
            End If
            cmdEditSection.Enabled = blnEnable
            cmdRemAllSec.Enabled = blnEnable
            cmdRemoveSection.Enabled = blnEnable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region " Windows Form Designer generated code "

    Dim RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' InitializeComponent runs before blnwf is stored, so the flag is not yet set while the
    ''' designer controls are being built.
    ''' </summary>
    Public Sub New(ByVal blnwf As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.blnwf = blnwf
    End Sub

#End Region

    Dim dtProfile As New DataTable
    Dim dtRight As New DataTable
    Dim startingposition As String = ""
    ''' <summary>
    ''' Without the CREATEPROFILEPROPERTY right the handler warns and exits before any dialog is
    ''' made. After an OK result, ProfileData(False) reloads the profiles before FillFields runs, so
    ''' the fields are filled from the refreshed data.
    ''' </summary>
    Private Sub cmdNewProfile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNewProfile.Click
        Try
            If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim frm As New frmAddProfile(True)
            frm.Text = strDVTitleClient & " - " & My.Resources.Create_Profile
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ProfileData(False)
                FillFields()
            End If
            frm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Dim STRDOCID As String = ""
    Dim GLOBALCOUNTER As String = ""
    Dim dsFileright As New DataSet
    Dim dsUser As New DataSet

    Dim StrDelete As String = ""
    Dim blnFirst As Boolean = False
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet

    Dim dtSection As New DataTable
    ''' <summary>
    ''' Makes the default-section check exclusive. For example, with rows 0 to 2 and row 2 holding
    ''' "1", checking row 0 sets row 2 to "0" and leaves the focused row 0 as the user set it.
    ''' </summary>
    Private Sub rpiDefaultSec_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rpiDefaultSec.CheckStateChanged
        Try
            Dim SelectedIndex As Int16 = gvSection.FocusedRowHandle
            Dim i As Int16 = 0
            ' AcceptChanges commits pending edits before the loop and again after each non-focused
            ' row, so the cleared flags are committed rather than left as row changes.
            dtSection.AcceptChanges()
            For i = 0 To gvSection.RowCount - 1
                If i <> SelectedIndex Then
                    ' DEFAULTSECTION is compared and written as the strings "1" and "0", so the
                    ' column must hold those text values.
                    If gvSection.GetRowCellValue(i, "DEFAULTSECTION") = "1" Then
                        gvSection.SetRowCellValue(i, "DEFAULTSECTION", "0")
                    End If
                    dtSection.AcceptChanges()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Dim CurrentColorIndex As Int16 = 0
    Dim clrEdit As New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit

    ''' <summary>
    ''' Fills lkupFolderTemplate from FOLDERTEMPLATEMASTER, sorted by name, with TEMPLATEID as the
    ''' value and TEMPLATENAME as the display text. Any exception makes it return False without
    ''' logging, and the caller must check that result.
    ''' </summary>
    Private Function FillFolderTemplatelookup() As Boolean
        Try
            Dim dsfoldertemplate As New DataSet()
            objDB.cmdDataset("SELECT TEMPLATEID,TEMPLATENAME ,TEMPDESCRIPTION  FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME", dsfoldertemplate, "FOLDERTEMPLATE")
            Dim dr As DataRow
            dr = dsfoldertemplate.Tables("FOLDERTEMPLATE").NewRow()
            dr("TEMPLATEID") = ""
            dr("TEMPLATENAME") = ""
            dr("TEMPDESCRIPTION") = ""
            ' The blank row goes in at index 0 after the sorted query, so an empty choice always
            ' comes first and matches the "" EditValue set below.
            dsfoldertemplate.Tables("FOLDERTEMPLATE").Rows.InsertAt(dr, 0)
            ' Columns are cleared before they are added again, so calling this more than once does
            ' not duplicate the lookup columns.
            lkupFolderTemplate.Properties.Columns.Clear()
            lkupFolderTemplate.EditValue = ""
            lkupFolderTemplate.Properties.DataSource = dsfoldertemplate.Tables("FOLDERTEMPLATE")

            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsfoldertemplate.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString()))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsfoldertemplate.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString()))
            lkupFolderTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsfoldertemplate.Tables("FOLDERTEMPLATE").Columns("TEMPDESCRIPTION").ToString()))

            lkupFolderTemplate.Properties.DisplayMember = dsfoldertemplate.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString()
            lkupFolderTemplate.Properties.ValueMember = dsfoldertemplate.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString()
            ' Indexes 0 to 2 follow the order of the three Add calls above, so the hidden column
            ' is TEMPLATEID.
            lkupFolderTemplate.Properties.Columns(0).Caption = "TEMPLATEID"
            lkupFolderTemplate.Properties.Columns(1).Caption = My.Resources.clsGrid_Cap_FName
            lkupFolderTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
            lkupFolderTemplate.Properties.Columns(0).Visible = False
            lkupFolderTemplate.Visible = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Dim blnEmailAlertSettingCheck As Boolean = False
    Dim blnAuditSettingCheck As Boolean = False

    ''' <summary>
    ''' A double-click opens the section editor only for users with the CREATESECTIONS right, and it
    ''' calls the click handler with Nothing for both sender and args.
    ''' </summary>
    Private Sub gvSection_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gvSection.DoubleClick
        Try
            If Applicationright(APPRIGHT.CREATESECTIONS) = True Then
                cmdSecEdit_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' IconType is set to "F" before LoadIcon runs. AcceptButton is then cleared so that pressing
    ''' Enter in the icon panel does not click the form's default button.
    ''' </summary>
    Private Sub lnkChangeIconFolder_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkChangeIconFolder.OpenLink
        Try
            IconType = "F"
            LoadIcon()
            pnlIcon.Visible = True
            pnlIcon.BringToFront()
            layoutIcon.Focus()
            Me.AcceptButton = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.FileDetail, ex)
        End Try
    End Sub

    Public Property IconType() As String
        Get
            Return _IconType

        End Get
        Set(ByVal Value As String)
            _IconType = Value
        End Set
    End Property

    ''' <summary>
    ''' Tag and Image are cleared together, so the picture and its stored value cannot disagree.
    ''' </summary>
    Private Sub hylClearIcon_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hylClearIcon.OpenLink
        Try
            PictIconFolder.Tag = ""
            PictIconFolder.Image = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.FileDetail, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting Handled to True stops the spell checker from showing its own completion message.
    ''' </summary>
    Private Sub SpellChecker1_CheckCompleteFormShowing(ByVal sender As Object, ByVal e As DevExpress.XtraSpellChecker.FormShowingEventArgs) Handles SpellChecker1.CheckCompleteFormShowing
        Try
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
