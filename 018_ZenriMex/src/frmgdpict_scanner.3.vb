' Sets up the scanner form in simple or batch mode. The constructor records the target folder,
' save path, append flag and section, then restores the window from the comma-separated
' ScannerSize string. createTableADR builds the schema of dtADR, keyed on ADRID. Switching the
' scanner radio group toggles between the simple and batch panels and re-applies the scan settings
' from dsScan_Setting when the two settings lookups differ. Switching also collapses the
' advanced-options group, resetting both option buttons and blnshow.
#Region "Imports"
Imports GdPicture
Imports System
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading.Thread
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DVCommon
#End Region
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Profile editor shown in batch mode; the batch branch recreates it if the field has been set
    ''' to Nothing.
    ''' </summary>
    Private WithEvents profpropbat As New ProfileProperty.ProfileProperty
    Friend WithEvents Folder As New TreeListColumn
    Friend WithEvents Path As New TreeListColumn
    Friend WithEvents Notes As New TreeListColumn
    Friend WithEvents SEID As New TreeListColumn
    Friend WithEvents OWNERID As New TreeListColumn
    Friend WithEvents ICONID As New TreeListColumn

#Region "Declarations"

#End Region
    Public Sub New(ByVal strFullId As String, ByVal strSaveToPath As String, ByVal apndflg As Boolean, ByVal strsection As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        tbstBlbkPg.EditValue = My.Resources.Scan_PageSkipMsg
        strsaveto = strSaveToPath
        strfolderid = strFullId
        blnApndFlg = apndflg
        section = strsection.Trim
        If blnApndFlg = True Then
            ' strfladrs is only assigned when appending, so it stays unchanged for a new save.
            strfladrs = strCheckoutFilePath & "\" & strsaveto
        End If
        ' An empty setting becomes five zeros, so Split always yields the five fields indexed
        ' below.
        If ScannerSize = "" Then
            ScannerSize = "0,0,0,0,0"
        End If
        Dim arrSz As String() = ScannerSize.Split(",")
        ' The fields are width, height, x, y and a maximized flag, converted implicitly from
        ' strings. "800,600,10,20,0" opens a normal 800x600 window at (10,20); a fifth field of 1
        ' or a zero width and height maximizes.
        If arrSz(4) = 1 OrElse (arrSz(0) = 0 And arrSz(1) = 0) Then
            Me.WindowState = FormWindowState.Maximized

        Else
            Me.WindowState = FormWindowState.Normal
            Me.Size = New Size(arrSz(0), arrSz(1))
            Me.Location = New Point(arrSz(2), arrSz(3))
        End If
    End Sub

    Private Sub createTableADR()
        Try
            Dim keys(1) As DataColumn
            Dim colAdrBln As New DataColumn("ADRBLN", System.Type.GetType("System.Boolean"))
            Dim colAdrId As New DataColumn("ADRID", System.Type.GetType("System.String"))
            Dim colAdrName As New DataColumn("ADRNAME", System.Type.GetType("System.String"))
            Dim colAdrImg As New DataColumn("ADRIMG", System.Type.GetType("System.Object"))
            Dim colAdrDelete As New DataColumn("ADRDELETE", System.Type.GetType("System.Object"))
            dtADR.Columns.Add(colAdrBln)
            dtADR.Columns.Add(colAdrId)
            dtADR.Columns.Add(colAdrName)
            dtADR.Columns.Add(colAdrImg)
            dtADR.Columns.Add(colAdrDelete)
            ' Columns(1) is ADRID because it was added second, so rows are looked up by ADRID.
            keys(0) = dtADR.Columns(1)
            dtADR.PrimaryKey = keys
        Catch ex As Exception
            ' Errors are always logged but shown to the user only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rdgScanner_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If rdgScanner.SelectedIndex = 0 Then
                Me.pnlSimpleScan.Visible = True
                Me.pnlbatchscan.Visible = False
                Me.btnFileDocs.Visible = False
                Me.btnSimImport.Visible = True
                ' Settings are re-applied only when the simple lookup differs from the batch one;
                ' Rows.Find needs a primary key on table 0 and matches on the lookup's value.
                If lkpSimScanSettings.EditValue <> lkpBatScanSettings.EditValue Then
                    Dim dr As DataRow
                    dr = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                    SetScannerSettings("Simple", dr)
                End If
                ' Collapsing resets both buttons' text and tag together with blnshow, so the next
                ' options click starts from the collapsed state.
                If Me.grpAdvancedOptions.Visible = True Then
                    Me.grpAdvancedOptions.Visible = False
                    Me.btnOptBatch.Text = My.Resources.Scanner_btnOptBatch_Text
                    Me.btnOptBatch.Tag = "OTHER OPTIONS>>"
                    Me.btnsimopt.Text = My.Resources.Scanner_btnOptBatch_Text
                    Me.btnsimopt.Tag = "OTHER OPTIONS>>"
                    blnshow = False
                End If
                ' Return keeps the simple branch from falling through to the batch handling.
                Return
            ElseIf rdgScanner.SelectedIndex = 1 Then
                Me.pnlbatchscan.Visible = True
                Me.pnlSimpleScan.Visible = False
                Me.btnFileDocs.Visible = True
                ' The recreated profile control is docked into grpbatProfile and its dataset is
                ' created before GetLookupData fills it.
                If profpropbat Is Nothing Then
                    profpropbat = New ProfileProperty.ProfileProperty
                    Me.grpbatProfile.Controls.Add(profpropbat)
                    profpropbat.Dock = DockStyle.Fill
                    profpropbat.createDSFl_prof()
                End If
                ' Lookups for strfolderid are reloaded every time batch mode is chosen, and
                ' editing is enabled afterwards.
                profpropbat.GetLookupData(strfolderid, False, False)
                profpropbat.AllowEdit = True
                Me.btnSimImport.Visible = False
                If lkpBatScanSettings.EditValue <> lkpSimScanSettings.EditValue Then
                    Dim dr As DataRow
                    dr = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                    SetScannerSettings("Batch", dr)
                End If
                If Me.grpAdvancedOptions.Visible = True Then
                    Me.grpAdvancedOptions.Visible = False
                    Me.btnOptBatch.Text = My.Resources.Scanner_btnOptBatch_Text
                    ' Same reset as the simple branch, so both modes leave the options toggle
                    ' consistent.
                    Me.btnsimopt.Text = My.Resources.Scanner_btnOptBatch_Text
                    Me.btnOptBatch.Tag = "OTHER OPTIONS>>"
                    Me.btnsimopt.Tag = "OTHER OPTIONS>>"
                    blnshow = False
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
