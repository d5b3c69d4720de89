Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns

''' <summary>
''' The profile (index) editor every filing, viewing and editing window of the suite hosts: a
''' lookup of the profiles a location offers (lkpProfile) and a grid of the chosen profile's index
''' properties with their values (gdProfile/gvProfile, bound to dtProp). It loads the values an
''' object holds (GetLookupData), keeps the values picked for files waiting to be filed
''' (dsFl_Prof), works out the names, descriptions, notes and locations a profile's mappings give
''' (dtProfPropMap) and saves the values of one object (save_Property). Data goes through its own
''' connection (ObjDB) on the connection string it is handed.
''' </summary>
Partial Public Class ProfileProperty
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Types "

    ''' <summary>How the host fills documents with this profile.</summary>
    Public Enum FillingMode
        None = 0
        [Default] = 1
        FILE = 2
        OnlineMode = 3
        AutoFillMode = 4
        Document_Type = 5
        FillWithInFolder = 6
        KeyPair = 7
        Reset_All_Properties = 8
        StatusBarOnly = 9
        WatchFolderFilling = 10
    End Enum

    ''' <summary>What the OCR service is to do with a document filed with these values (FILEDETAILS OCR).</summary>
    Public Enum OCRProf
        None = 0
        [Default] = 1
        PDF = 2
        Normal = 3
        Form = 4
        Import = 5
        NOTApplicable = 6
        OCRNotApplicable = 7
        OCR_With_Redact = 8
        OCRWithoutRedact = 9
        OCR_Entire_Page = 10
        PDFWithOCRExport = 11
        UseUserCurrentSetting = 12
        skip_OCR = 13
        NoOCR = 14
        No = 15
        Disable = 16
        NotDone = 17
    End Enum

    ''' <summary>What AuditTrailProfileProperty hands its handler: the object and the audit text.</summary>
    Public Class Audit_Event_Args
        Inherits EventArgs

        Public fid As String
        Public AuditLog As String

        Public Sub New(ByVal fid As String, ByVal AuditLog As String)
            Me.fid = fid
            Me.AuditLog = AuditLog
        End Sub
    End Class

#End Region

#Region " Events "

    ''' <summary>Another profile was chosen in the lookup; value is its PROFILEID.</summary>
    Public Event ProfileChanged(ByVal value As Object)
    ''' <summary>A property value was changed in the grid.</summary>
    Public Event PropValChanged(ByVal irow As Integer, ByVal col As GridColumn, ByVal value As Object)
    ''' <summary>Values of an object were saved; the host writes the audit entry.</summary>
    Public Event AuditTrailProfileProperty(ByVal e As Audit_Event_Args)
    ''' <summary>Values of an object were saved; the host copies them into its property columns.</summary>
    Public Event SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable)
    ''' <summary>The values of fid changed (saved here or in the profile popup); the host reloads them.</summary>
    Public Event RefreshGrid(ByVal fid As String)
    ''' <summary>The AI capture button was pressed for the chosen profile.</summary>
    Public Event btnAICapture_clicked(ByVal profileId As String)
    Public Event gotfocus_profile(ByVal sender As Object)
    Public Event lostFocus_Profile()

#End Region

#Region " Fields "

    Private _objDB As ParamDatabase
    Private strConString As String = ""
    Private strFlFldrId As String = ""
    Private blnFillpropVal As Boolean = False
    Private blnLoading As Boolean = False
    Private blnAllowEdit As Boolean = False
    Private blnShowlkpProfile As Boolean = True
    Private blnShowProfileLink As Boolean = False
    Private blnShowFavLink As Boolean = False
    Private blnShowFavProfilesButton As Boolean = False
    Private blnShowBtnAICapture As Boolean = False
    Private blnIsLive_Profile As Boolean = False
    Private blnGridBorder As Boolean = False
    Private uniquekey As Integer = 0
    Private dblScaleFactor As Double = 1.0R
    ''' <summary>Values (PROPERTYVALUE) offered for each lookup property, by PROPERTYID.</summary>
    Private dslkp As New DataSet

    ''' <summary>The properties of the chosen profile with their values, as the grid shows them.</summary>
    Public dtProp As New DataTable
    ''' <summary>The chosen profile's mappings (FLNAME, FLDESC, FLNOTE, BASLOC, DYNLOC) from PROFILEPROPMAPPING.</summary>
    Public dtProfPropMap As DataTable = NoMappings()
    ''' <summary>The chosen profile's external lookups (EXT_PROFILE_DETAIL).</summary>
    Public dtExt_prop As New DataTable
    ''' <summary>The values kept for documents waiting to be filed: FILEDETAILS and PROPERTIES by DOCID.</summary>
    Public dsFl_Prof As DataSet

#End Region

#Region " Properties set by the hosts "

    Public Property AdditionFields As ArrayList
    Public Property AddMinusCol_Not_Tabstop As Boolean
    Public Property AllowBlankValues As Boolean
    Public Property AutoFillInheritedProps As Boolean
    Public Property blnFoldrProf As Boolean
    Public Property ClearDSLKP As Boolean
    Public Property Default_ProfileID As String
    Public Property DyanmicProp As Boolean
    Public Property DynamicFileName As Boolean
    Public Property DynamicFillingMode As FillingMode = FillingMode.Default
    Public Property Favorites As DataTable
    Public Property FillAllAvailableProfiles As Boolean
    Public Property IsLinkFile As Boolean
    Public Property Mandatory_indexes As ArrayList = New ArrayList
    Public Property ProfProLostfocus As Boolean
    Public Property RightPanelProfile As Boolean
    Public Property ShowOnlyMandatoryRows As Boolean
    Public Property struseremail As String
    Public Property struserfullname As String
    Public Property strUserID As String
    Public Property strusername As String
    Public Property parentid As String

    ' What the last getFileDetailsprofiledata found for a document (or what a host set).
    Public Property FileName As String
    Public Property FilenamePath As String
    Public Property FolderPath As String
    Public Property FolderNamePath As String
    Public Property Sectionid As Object
    Public Property Desc As String
    Public Property Notes As String
    Public Property OCR As Integer
    Public Property FlagID As Object
    Public Property WFID As String

    ''' <summary>The connection the control reads and writes through (made from ConString).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ObjDB As DBOperation.clsDBOperation
        Get
            Return _objDB
        End Get
    End Property

    Public Property ConString As String
        Get
            Return strConString
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = ""
            If value <> strConString AndAlso _objDB IsNot Nothing Then
                _objDB.Dispose()
                _objDB = Nothing
            End If
            strConString = value
        End Set
    End Property

    ''' <summary>The chosen profile's id ("" when none).</summary>
    Public Property ProfileId As String
        Get
            If lkpProfile.EditValue Is Nothing OrElse IsDBNull(lkpProfile.EditValue) Then Return ""
            Return lkpProfile.EditValue.ToString
        End Get
        Set(ByVal value As String)
            lkpProfile.EditValue = If(String.IsNullOrEmpty(value), Nothing, value)
        End Set
    End Property

    ''' <summary>Whether the chosen profile is a live profile (PROFILE ISLIVE).</summary>
    Public ReadOnly Property IsLiveProfile As Boolean
        Get
            Return blnIsLive_Profile
        End Get
    End Property

    ''' <summary>Whether values and the profile can be changed.</summary>
    Public Property AllowEdit As Boolean
        Get
            Return blnAllowEdit
        End Get
        Set(ByVal value As Boolean)
            blnAllowEdit = value
            lkpProfile.Properties.ReadOnly = Not value
            gvProfile.OptionsBehavior.Editable = value
            SetEditColumns()
        End Set
    End Property

    ''' <summary>Whether the profile lookup row is shown.</summary>
    Public Property Show_lkpProfile As Boolean
        Get
            Return blnShowlkpProfile
        End Get
        Set(ByVal value As Boolean)
            blnShowlkpProfile = value
            pnlProfile.Visible = value
        End Set
    End Property

    ''' <summary>Whether the link that opens the profile in a window of its own is shown.</summary>
    Public Property Show_profile_link As Boolean
        Get
            Return blnShowProfileLink
        End Get
        Set(ByVal value As Boolean)
            blnShowProfileLink = value
            lnkProfile.Visible = value
        End Set
    End Property

    Public Property ShowFavLink As Boolean
        Get
            Return blnShowFavLink
        End Get
        Set(ByVal value As Boolean)
            blnShowFavLink = value
            lnkFavorite.Visible = value
        End Set
    End Property

    Public Property ShowFavProfilesButton As Boolean
        Get
            Return blnShowFavProfilesButton
        End Get
        Set(ByVal value As Boolean)
            blnShowFavProfilesButton = value
            btnFavProfiles.Visible = value
        End Set
    End Property

    Public Property ShowBtnAICapture As Boolean
        Get
            Return blnShowBtnAICapture
        End Get
        Set(ByVal value As Boolean)
            blnShowBtnAICapture = value
            btnAICapture.Visible = value
        End Set
    End Property

    ''' <summary>Whether the grid draws a border.</summary>
    Public Property GridBorerStyle As Boolean
        Get
            Return blnGridBorder
        End Get
        Set(ByVal value As Boolean)
            blnGridBorder = value
            gvProfile.BorderStyle = If(value, DevExpress.XtraEditors.Controls.BorderStyles.Default, DevExpress.XtraEditors.Controls.BorderStyles.NoBorder)
        End Set
    End Property

    ''' <summary>The display scale of the host; the grid's row height follows it.</summary>
    Public Property ScaleFactor As Double
        Get
            Return dblScaleFactor
        End Get
        Set(ByVal value As Double)
            If value <= 0 Then value = 1
            dblScaleFactor = value
            gvProfile.RowHeight = CInt(20 * value)
        End Set
    End Property

#End Region

    Public Sub New()
        InitializeComponent()
        createDSFl_prof()
    End Sub

    ''' <summary>The control's connection, opened on ConString (or the suite's connection string).</summary>
    Friend Function DB() As ParamDatabase
        If _objDB Is Nothing Then
            Dim strCon As String = If(strConString <> "", strConString, connectionString)
            _objDB = New ParamDatabase(strCon)
        End If
        Return _objDB
    End Function

    ''' <summary>The user the control works for.</summary>
    Private Function CurrentUser() As String
        If Not String.IsNullOrEmpty(strUserID) Then Return strUserID
        Return If(ModMain.strUserId, "")
    End Function

    Private Sub ProfileProperty_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        RaiseEvent gotfocus_profile(Me)
    End Sub

    Private Sub ProfileProperty_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        gvProfile.CloseEditor()
        gvProfile.UpdateCurrentRow()
        RaiseEvent lostFocus_Profile()
    End Sub

    Private Sub btnAICapture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAICapture.Click
        RaiseEvent btnAICapture_clicked(ProfileId)
    End Sub

    Private Sub lnkProfile_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkProfile.OpenLink
        e.Handled = True
        Open_profile_popup()
    End Sub

End Class
