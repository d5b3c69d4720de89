Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' What the profile's file name template makes of a file: OriginalFileName and the name its FLNAME
''' mapping (PROFILEPROPMAPPING) gives with the values of dtProp (PROPERTYID, PROPERTYVALUE): each
''' property id replaced by its value, &lt;&lt;FILENAME&gt;&gt; by the original name and the date
''' tokens by today's date. It shows when ShowFilenameTemplate is set and lists again when
''' ProfileID, dtProp or OriginalFileName change. Without a ConnectionString the program's own
''' connection is used.
''' </summary>
Public Class dvFilenameTemplateListing
    Inherits XtraUserControl

    ' Date tokens and their formats, a longer token before one it contains.
    Private Shared ReadOnly DateTokens()() As String = {
        New String() {"<<DDMMYYYY>>", "ddMMyyyy"}, New String() {"<<MMDDYYYY>>", "MMddyyyy"}, New String() {"<<YYYYMMDD>>", "yyyyMMdd"},
        New String() {"<<DDD>>", "ddd"}, New String() {"<<DD>>", "dd"}, New String() {"<<MMM>>", "MMM"}, New String() {"<<MM>>", "MM"},
        New String() {"<<YYYY>>", "yyyy"}, New String() {"<<YY>>", "yy"}, New String() {"<<HHmmss>>", "HHmmss"},
        New String() {"<<hhmmsstt>>", "hhmmsstt"}, New String() {"<<tt>>", "tt"}, New String() {"<<hh>>", "hh"}, New String() {"<<mm>>", "mm"},
        New String() {"<<ss>>", "ss"}, New String() {"<<HH>>", "HH"}}

    Private ReadOnly gdNames As GridControl
    Private ReadOnly gvNames As GridView
    Private _ProfileID As String
    Private _dtProp As DataTable
    Private _OriginalFileName As String
    Private _ShowFilenameTemplate As Boolean

    Public Property ConnectionString As String
    Public Property UserID As String

    Public Property ProfileID As String
        Get
            Return _ProfileID
        End Get
        Set(ByVal value As String)
            _ProfileID = value
            If Created Then FillNames()
        End Set
    End Property

    Public Property dtProp As DataTable
        Get
            Return _dtProp
        End Get
        Set(ByVal value As DataTable)
            _dtProp = value
            If Created Then FillNames()
        End Set
    End Property

    Public Property OriginalFileName As String
        Get
            Return _OriginalFileName
        End Get
        Set(ByVal value As String)
            _OriginalFileName = value
            If Created Then FillNames()
        End Set
    End Property

    Public Property ShowFilenameTemplate As Boolean
        Get
            Return _ShowFilenameTemplate
        End Get
        Set(ByVal value As Boolean)
            _ShowFilenameTemplate = value
            Visible = value
        End Set
    End Property

    Public Sub New()
        gdNames = New GridControl With {.Dock = DockStyle.Fill}
        gvNames = New GridView(gdNames)
        gdNames.MainView = gvNames
        gvNames.OptionsView.ShowGroupPanel = False
        gvNames.OptionsBehavior.Editable = False
        Controls.Add(gdNames)
        Size = New Size(420, 90)
    End Sub

    Private Sub dvFilenameTemplateListing_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then FillNames()
    End Sub

    ''' <summary>The names listed (original and new).</summary>
    Friend ReadOnly Property Names As DataTable
        Get
            Return TryCast(gdNames.DataSource, DataTable)
        End Get
    End Property

    Private Sub FillNames()
        Try
            Dim dt As New DataTable("NAMES")
            dt.Columns.Add("ORIGINALNAME", GetType(String))
            dt.Columns.Add("NEWNAME", GetType(String))
            If Not String.IsNullOrEmpty(_OriginalFileName) Then
                dt.Rows.Add(Path.GetFileName(_OriginalFileName), NewName())
            End If
            gdNames.DataSource = dt
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The template filled with the values; the original name when the profile has no template.</summary>
    Private Function NewName() As String
        Dim strOriginal As String = Path.GetFileName(_OriginalFileName)
        If String.IsNullOrEmpty(_ProfileID) Then Return strOriginal
        Dim strFormat As String
        Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
            strFormat = Convert.ToString(db.Value("SELECT FORMAT FROM PROFILEPROPMAPPING WHERE PROFILEID = @PROFILEID AND MAPPEDTO = @MAPPEDTO", "@PROFILEID", _ProfileID, "@MAPPEDTO", "FLNAME"))
        End Using
        If strFormat = "" Then Return strOriginal
        If _dtProp IsNot Nothing AndAlso _dtProp.Columns.Contains("PROPERTYID") AndAlso _dtProp.Columns.Contains("PROPERTYVALUE") Then
            For Each dr As DataRow In _dtProp.Rows
                Dim strId As String = dr("PROPERTYID").ToString.Trim
                If strId <> "" Then strFormat = strFormat.Replace(strId, dr("PROPERTYVALUE").ToString.Trim)
            Next
        End If
        strFormat = strFormat.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(strOriginal))
        For Each token() As String In DateTokens
            strFormat = strFormat.Replace(token(0), Now.ToString(token(1)))
        Next
        For Each ch As Char In Path.GetInvalidFileNameChars()
            strFormat = strFormat.Replace(ch, "")
        Next
        Return strFormat & Path.GetExtension(strOriginal)
    End Function

End Class
