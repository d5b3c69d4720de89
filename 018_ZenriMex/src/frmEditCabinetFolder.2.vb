' Part of the form for editing a cabinet file or folder. The constructor takes the selected
' DataRow, works out the item's identifier and any link target from it, and shows an admin-only
' option. The fields hold the form's datasets, flags, a connection string and running size
' counters.
Imports System.IO
Imports DevExpress.XtraEditors.Repository

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Dim blnShowLookUp As Boolean = True
    Dim dvdocid1 As New dvDocID.dvDocID
    Dim blnrefreshprofile As Boolean = False
    Dim dsUser As New DataSet
    Dim blnlkup As Boolean = False
    Dim dsProp As New DataSet
    Dim dsSection As New DataSet
    Dim startingposition As Integer = 0
    Dim STRDOCID As String = ""
    Dim dslkp As New DataSet
    Dim IsMultiple As Boolean = False
    Dim blnRestrictIndexModification As Boolean = False
    Dim dtRight As New DataTable("Fileright")
    Dim dtfolprof As New DataTable
    Dim blnClose As Boolean = False
    Dim blnVersionNote As Boolean = False
    Dim blndefa As Boolean = False
    Dim blnRight As Boolean = False
    Dim strOldObjectName As String = ""
    Dim strVersionOwner As String = ""
    Dim Prop As New DataTable
    Dim StrDelete As String = ""
    Dim blnIconChange As Boolean = False
    Dim blnIconChangeFolder As Boolean = False
    Dim strtempuserid As String = ""
    Dim dsAvailProp As New DataSet
    Dim dsDefProp As New DataSet
    Dim dsAssgProp As New DataSet
    Dim rpilookupedit As New RepositoryItemLookUpEdit
    Dim blnCCSet As Boolean = False
    Dim blnEmailAlertSettingCheck As Boolean = False
    Dim blnPPChange As Boolean = True
    Dim blnSecRadioChange As Boolean = False
    Dim blnAuditChange As Boolean = True
    Dim blnAuditSettingCheck As Boolean = False
    Dim blnProfSettingCheck As Boolean = False
    Dim dtProperty As New DataTable
    Dim strFileFolCollection As String = ""
    Dim RepoPict As New RepositoryItemPictureEdit
    Dim imgSectionColor As New ImageList
    Dim CurrentColorIndex As Integer = 0
    Dim LinkFileId As String = ""
    ''' <summary>
    ''' Built once per form instance from the main module's server, user, decrypted password and
    ''' database name.
    ''' </summary>
    Dim connectionStringSize As String = DVCommon.ModMain.GetSQLConnectionStringBuilder(MainModule.strDBServerName, DVCommon.ModMain.dbUserName, DecryptString(MainModule.dbPwd), MainModule.dbName, "True", "True", Nothing, CStr(0), "True")
    Dim display As Display_Size = New Display_Size(AddressOf DisplaySize)
    ''' <summary>
    ''' totalSize, fleCount and fldCount all start at zero and are meant to accumulate.
    ''' </summary>
    Dim totalSize As Long = 0
    Dim fleCount As Long = 0
    Dim fldCount As Long = 0
    Dim blnFirstFolder As Boolean = True
    Dim blnStopFileSizeThread As Boolean = False
    Dim blnUseDummyuser As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because ProfileProperties1 and chkApplyToAllUsers are
    ''' used right after it.
    ''' </summary>
    Public Sub New(ByVal dtRow As DataRow, Optional ByVal CallFromBottomPanel As Boolean = False)
        InitializeComponent()
        ProfileProperties1.ScaleFactor = MainModule.objMain.scaleFactor
        drObj = dtRow
        ' The extension is upper-cased under MainModule.Cl_En, so "Report.lnk" and "Report.LNK"
        ' both match. For any other item LinkFileId stays empty.
        If Path.GetExtension(CStr(drObj("NAME"))).ToUpper(MainModule.Cl_En) = ".LNK" Then
            LinkFileId = drObj("LINKTO").ToString()
        End If
        ' IDs beginning with "DR" take the identifier from the PATH column. For example, a row
        ' with ID "DR12" uses its PATH value, while ID "F7" uses "F7" itself.
        If drObj("ID").ToString().StartsWith("DR") Then
            strFileFolderID = CStr(drObj("PATH"))
        Else
            strFileFolderID = CStr(drObj("ID"))
        End If
        Me.CallFromBottomPanel = CallFromBottomPanel
        ' The checkbox is visible only when the user is an administrator.
        chkApplyToAllUsers.Visible = MainModule.blnIsAdmin
    End Sub
End Class
