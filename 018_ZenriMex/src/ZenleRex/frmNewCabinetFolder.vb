' Holds the controls and form-level state of a DevExpress form whose class is split across partial
' files, together with its construction and disposal. The constructor records a Boolean flag and a
' parent identifier before InitializeComponent builds the controls. Dispose releases the
' components container only when disposing is True, then always defers to the base XtraForm. The
' DataSets, DataTables, strings and Boolean flags declared here are instance state that every
' other member of this partial class can read and change.
Imports ZenriMex
Namespace Global.ZenleRex
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' These three DataSets are created empty with the form instance, so they are not Nothing on
    ''' first use unless something reassigns them.
    ''' </summary>
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    ''' <summary>
    ''' Both flags are declared on one line and start as False, the default for Boolean fields.
    ''' </summary>
    Dim blnDC, blnDP As Boolean
    ''' <summary>
    ''' Set only from the constructor's first argument in the code shown here.
    ''' </summary>
    Dim blnFolder As Boolean
    ''' <summary>
    ''' Holds the constructor's second argument, which may be Nothing if the caller passes Nothing.
    ''' </summary>
    Dim StrParentId As String
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control instance moves any
    ''' Handles-clause handlers to the new instance.
    ''' </summary>
    Friend WithEvents tabpageColoumnSetting As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpColoumnSetting As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The arguments are stored before InitializeComponent runs, so the fields already hold the
    ''' caller's values while the controls are created. Reversing the order would leave them at
    ''' False and Nothing during that call.
    ''' </summary>
    Public Sub New(ByVal blnFd As Boolean, ByVal StrPID As String)
        MyBase.New()
        blnFolder = blnFd
        StrParentId = StrPID
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, where disposing is True. On
        ' the finalizer path they are not touched.
        If disposing Then
            ' The components container can be Nothing when the designer added no container-owned
            ' components, so this check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether disposing is True or False, so the form's own resources are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabbctrlNew As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpagProf As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblFolProf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabpageSec As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents tabctrlUG As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxUser As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents tabGroup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ilbxGroup As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents tabpageAud As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblIcon As System.Windows.Forms.Label
    Friend WithEvents pictIcon As DevExpress.XtraEditors.PictureEdit
    ''' <summary>
    ''' This field has no initializer, so it is Nothing until assigned.
    ''' </summary>
    Dim strFDMax As String
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Unlike the other DataSets, this one has no New, so it stays Nothing until assigned, and
    ''' member access before that throws.
    ''' </summary>
    Dim dsFileright As DataSet
    Dim dsUser As New DataSet
    ''' <summary>
    ''' The table name "Fileright" is the key under which it would be found in a DataSet's Tables
    ''' collection if it were added to one.
    ''' </summary>
    Dim dtRight As New DataTable("Fileright")
    Dim blnclbxRight As Boolean
    Dim blnRollback As Boolean
    Friend WithEvents lblAssign As System.Windows.Forms.Label
    Friend WithEvents lblAuditEvents As System.Windows.Forms.Label
    Dim strMaxID As String
    Dim fileFolderid As String
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' This table starts with no columns and no rows, so rows cannot hold values until columns are
    ''' defined.
    ''' </summary>
    Dim dtProfile As New DataTable
    Dim drowProfile As DataRow
    Dim intloop As Integer
    ''' <summary>
    ''' The explicit False matches the Boolean default, so leaving out the initializer would not
    ''' change behaviour.
    ''' </summary>
    Dim blnFirst As Boolean = False
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents imgDIcon As DevExpress.Utils.ImageCollection
    Dim blnClickUser As Boolean
    ''' <summary>
    ''' These start as "" rather than Nothing, so string members such as Length can be called on
    ''' them before any assignment.
    ''' </summary>
    Dim StrDelete As String = ""
    Dim strtempuserid As String = ""
    Dim blnCCSet As Boolean = False
    ''' <summary>
    ''' Despite its prefix, this field is an Integer and starts at 0.
    ''' </summary>
    Dim strFrmHeight As Integer
End Class
End Namespace
