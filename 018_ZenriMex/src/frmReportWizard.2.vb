' Sets up the report wizard form. The constructors record the mode and report id, and the
' two-argument one also builds the columns of the search-profile table. On load, the form fills
' the paper-size and flag pickers, then takes one of two paths: in "NEW" mode it starts with the
' optional filters disabled, and in any other mode it first loads the saved report and then turns
' each filter group on or off to match its checkbox. Both paths end by calling
' SetTableSearchProfile and moving focus to the report name box.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports DevExpress.XtraTab
Imports DevExpress.XtraTab.ViewInfo
Imports DevExpress.XtraTreeList
Imports ZenriMex.MainModule
Imports DevExpress.Docs.Presentation


Partial Public Class frmReportWizard : Inherits DevExpress.XtraEditors.XtraForm


#Region "Variable"

    Private WithEvents frmOV As OpenVault.frmOpenvault

    ''' <summary>
    ''' The repository editors are declared WithEvents so Handles clauses can catch their events.
    ''' They are created as field initialisers, so they already exist before either constructor body
    ''' runs.
    ''' </summary>
    Private WithEvents repCondition As New RepositoryItemLookUpEdit
    Private WithEvents repCriteria As New RepositoryItemLookUpEdit
    Private WithEvents replkupProfile As New RepositoryItemLookUpEdit
    Private WithEvents replkupProperty As New RepositoryItemLookUpEdit
    Private WithEvents replkupPropVal As New RepositoryItemLookUpEdit
    Private WithEvents reppicremove As New RepositoryItemPictureEdit
    Private WithEvents repdateedit As New RepositoryItemDateEdit
    Private WithEvents repdateLookupedit As New RepositoryItemLookUpEdit
    Private WithEvents repdatespinedit As New RepositoryItemSpinEdit


    Private dsAvailProp As New DataSet
    Private dsDefProp As New DataSet
    Private dsAssgProp As New DataSet
    Public dtSearchProfile As New DataTable
    ''' <summary>
    ''' Declared with an upper bound of 2, so the array holds three slots (indices 0 to 2). Only the
    ''' first two are set here, in "NEW" mode.
    ''' </summary>
    Public strSearchPath(2) As String
    Public strCheckoutby As String = ""
    Public strDateCond As String = ""
    Public dsPropertySearch As New DataSet
    Public strOwnerID As String = ""
    Dim REP As New MelranexBL.Report_Master
    Dim dsusergroup As New DataSet

#End Region

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' This constructor sets neither mode nor the search-profile columns, so dtSearchProfile stays
    ''' without columns when the form is built this way.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        strreportid = ""
        'Add any initialization after the InitializeComponent() call.
        repdatespinedit.IsFloatValue = False

    End Sub
    ''' <summary>
    ''' The mode passed in decides the Load path. Only the exact string "NEW" is treated as a new
    ''' report; any other value loads the report whose id is given in rep.
    ''' </summary>
    Public Sub New(ByVal md As String, Optional ByVal rep As String = "")
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mode = md
        strreportid = rep

        ' The column schema must exist before rows are added or the table is bound. REMOVE is
        ' typed Object rather than String, unlike the other six columns.
        dtSearchProfile.Columns.Add("CONDITION", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("PROFILENAME", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("PROPERTYNAME", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("CRITERIA", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("PROPERTYVALUE", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("DATATYPE", Type.GetType("System.String"))
        dtSearchProfile.Columns.Add("REMOVE", Type.GetType("System.Object"))

    End Sub


    Private Sub frmReportWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_A4)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_B5)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_US_ltr)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_US_legal)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_A5)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_B4)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_B6)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_US_Ledger)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_US_Exec)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_A3)
            Me.cmbpapersize.Properties.Items.Add(My.Resources.Resources.Scanner_PaperSize_A2)
            ' Index 2 is the third item added above, the US letter entry, so that is the default
            ' paper size.
            Me.cmbpapersize.SelectedIndex = 2
            Dim dsflag As New DataSet
            Dim i As Integer
            ' Each FLAGMASTER row becomes one image-combo item: FLGNAME is its value and
            ' FLAGIMAGEID is its index into the image list assigned just below.
            dsflag = objDB.cmdDataset("SELECT FLGNAME,FLAGIMAGEID FROM FLAGMASTER")
            imgCmbFlag.Properties.SmallImages = objMain.ImgFlag
            For i = 0 To dsflag.Tables(0).Rows.Count - 1
                ' FLAGIMAGEID is converted to Integer, so a null or non-numeric value throws and
                ' falls through to the Catch block.
                Me.imgCmbFlag.Properties.Items.AddRange(New Object() _
                        {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", dsflag.Tables(0).Rows(i)("FLGNAME"), CType(dsflag.Tables(0).Rows(i)("FLAGIMAGEID"), Integer))})
                ' Items(i) lines up with row i only because the combo starts empty. Column 0 is
                ' FLGNAME, so each item's description repeats its value.
                Me.imgCmbFlag.Properties.Items(i).Description = dsflag.Tables(0).Rows(i)(0)
            Next

            ' A new report starts with every optional filter switched off. Setting SelectedIndex
            ' to -1 leaves both date radio groups with no choice selected.
            If mode = "NEW" Then
                Me.Text = My.Resources.Frmreport_cap1
                FillCatLookup()
                GetOwner()
                DisplayColoumnChooser()
                Me.btnEdit.Text = openVaultMainNodeName
                Me.strSearchPath(0) = "Melranex"
                Me.strSearchPath(1) = ""
                cbkFileName.Checked = True
                cmdDateMode.Enabled = False
                rdoDate.Enabled = False
                rdoDays.Enabled = False
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
                spnDays.Enabled = False
                lblDaysTitle.Enabled = False
                lblthru.Enabled = False
                lblFrom.Enabled = False
                lbldays.Enabled = False
                lblflag.Enabled = False
                imgCmbFlag.Enabled = False
                cmbSize.Enabled = False
                spnSize.Enabled = False
                rdoDate.SelectedIndex = -1
                rdoDays.SelectedIndex = -1


            Else
                Me.Text = My.Resources.Frmreport_cap2
                FillCatLookup()
                GetOwner()
                DisplayColoumnChooser()
                ' The saved report must be loaded before the checks below, because the enable
                ' states that follow are read from the checkboxes it fills in.
                FillReportInfo(strreportid)

                If cbkversionnote.Checked = True Then
                    rdoVersion.Enabled = True
                Else
                    rdoVersion.Enabled = False
                End If
                If cbkSize.Checked = True Then
                    cmbSize.Enabled = True
                    spnSize.Enabled = True
                    Label4.Enabled = True
                Else
                    cmbSize.Enabled = False
                    spnSize.Enabled = False
                    Label4.Enabled = False
                End If
                If cbkflag.Checked = True Then
                    lblflag.Enabled = True
                    imgCmbFlag.Enabled = True
                Else
                    lblflag.Enabled = False
                    imgCmbFlag.Enabled = False
                End If
                ' The date controls are nested two levels deep. The date-range pickers are enabled
                ' only when cbkDate is checked and rdoDate has index 0 selected; the day-count
                ' spinner needs cbkDate checked and index 0 selected in rdoDays.
                If cbkDate.Checked = True Then
                    cmdDateMode.Enabled = True
                    rdoDate.Enabled = True
                    rdoDays.Enabled = True
                    If rdoDate.SelectedIndex = 0 Then
                        lblFrom.Enabled = True
                        lblthru.Enabled = True
                        dtpFrom.Enabled = True
                        dtpThrough.Enabled = True
                    Else
                        lblFrom.Enabled = False
                        lblthru.Enabled = False
                        dtpFrom.Enabled = False
                        dtpThrough.Enabled = False
                    End If
                    If rdoDays.SelectedIndex = 0 Then
                        spnDays.Enabled = True
                        lbldays.Enabled = True
                    Else
                        spnDays.Enabled = False
                        lbldays.Enabled = False
                    End If
                Else
                    cmdDateMode.Enabled = False
                    rdoDate.Enabled = False
                    rdoDays.Enabled = False
                    dtpFrom.Enabled = False
                    dtpThrough.Enabled = False
                    spnDays.Enabled = False
                    lblDaysTitle.Enabled = False
                    lblthru.Enabled = False
                    lblFrom.Enabled = False
                    lbldays.Enabled = False
                End If
            End If
            ' This runs on both paths. If an earlier step throws, this call and the focus changes
            ' are skipped, and the form stays only partly set up.
            SetTableSearchProfile()
            Me.tcReport.TabPages(0).Focus()
            Me.txtReportname.Focus()

        Catch ex As Exception
            'Write error in error log file
            DVCommon.ModMain.WriteLog(ex.ToString)

            ' The error is always written to the log. The full exception text is shown to the user
            ' only when show_error is True.
            If DVCommon.ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
