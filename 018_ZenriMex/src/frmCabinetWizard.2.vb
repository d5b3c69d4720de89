' Prepares the cabinet wizard when the form loads. It sets up spell checking, shows or hides the
' share, workflow and shared-space options from global flags, and opens on the first tab. It then
' loads folder templates, profiles, default security rights, audit options, fields, section data
' and email alert defaults, in that order. Any exception stops the remaining setup, is logged and
' is shown only when show_error is set.
Imports ZenriMex.SecurityAssign
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Transactions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.Spreadsheet.Model

Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmCabinetWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            'spell check
            If blnIsSpellCheckEnabled Then
                setSpellCheckProperties(SpellChecker1)
            Else
                ' when spell checking is off, detach the checker from its container and hide its
                ' menu on the four text boxes
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                SpellChecker1.SetShowSpellCheckMenu(txtDesc, False)
                SpellChecker1.SetShowSpellCheckMenu(txtName, False)
                SpellChecker1.SetShowSpellCheckMenu(txtEmailAlertName, False)
                SpellChecker1.SetShowSpellCheckMenu(txtUserEmail, False)
            End If

            Me.Text = strDVCommonTitle & " - " & Me.Text
            chkShare.Visible = ShowShareLink
            chkShareE.Visible = ShowShareLink
            chkWFInitiate.Visible = ShowWorkFlow
            chkWFComplete.Visible = ShowWorkFlow
            chkWFCancel.Visible = ShowWorkFlow
            chkWFInitiateE.Visible = ShowWorkFlow
            chkWFCompleteE.Visible = ShowWorkFlow
            chkWFCancelE.Visible = ShowWorkFlow
            chkSharedSpace.Visible = ShowSharedSpace
            chkSharedSpaceE.Visible = ShowSharedSpace
            tabbctrlNew.SelectedTabPageIndex = 0
            ' the progress display follows the Tag of the selected tab, and Prev stays disabled
            ' because this is the first tab
            ShowProgress(tabbctrlNew.SelectedTabPage.Tag)
            cmdPrev.Enabled = False
            ' with no objMain the image stays empty, but the Tag is still set
            If objMain IsNot Nothing Then PictIcon.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM2"))
            PictIcon.Tag = 2
            pnlIcon.Visible = False
            FillFolderTemplatelookup()
            If blnEnterpriseEdition Then
                DvDocID1.ConString = connectionString
                DvDocID1.GETGLOBAL_LOCALCOUNTER("FD99999999")
                pnlDocID.Visible = True
            Else
                pnlDocID.Visible = False
                ' without the enterprise edition the document ID panel is hidden and GroupControl1
                ' moves into its place
                GroupControl1.Location = pnlDocID.Location
            End If
            If objMain IsNot Nothing Then PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
            PictIconFolder.Tag = 1
            LoadProfile()
            gvProfile.OptionsBehavior.Editable = True
            CreateTableSecurity()
            DefaultRightAssign()

            Dim ctl As New Control

            ' only CheckEdit controls directly inside pnlAudit are enabled, so nested ones keep
            ' their state
            For Each ctl In pnlAudit.Controls
                If ctl.GetType Is GetType(CheckEdit) Then
                    ctl.Enabled = True
                End If
            Next
            lkupAuditTemplate.Enabled = True
            chkFromTempAudit.Checked = True
            lkupAuditTemplate.EditValue = "AT00000000"
            chkSubsettings.Checked = True
            FillFields()
            ' runs after FillFields so the field layout follows the current display checkbox
            CustomizeFields(ChkPropertyDisplay.Checked)
            cmbNotifyType.SelectedIndex = 1
            cmbAlertTime.EditValue = "07:00 PM"
            CreateSectionTable()
            RdoSectype.SelectedIndex = 0


            'set the buttons and email boxes appropriately
            RefreshEmailAlertFlags()
            ' prefill the current user's email after the alert flags are refreshed
            txtUserEmail.Text = strUserEmail
            tabbctrlNew.TabPages(0).Focus()
            ' focus ends on the name box
            txtName.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
