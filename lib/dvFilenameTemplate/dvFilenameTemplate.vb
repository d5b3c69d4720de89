Imports DevExpress.XtraEditors

''' <summary>
''' The file name template of a profile: its FLNAME mapping (PROFILEPROPMAPPING FORMAT, property ids
''' and tokens such as &lt;&lt;FILENAME&gt;&gt; and &lt;&lt;YYYY&gt;&gt;) shown with the property
''' names in braces. It shows when ShowFilenameTemplate is set and reads the template when ProfileID
''' changes. Without a ConnectionString the program's own connection is used.
''' </summary>
Public Class dvFilenameTemplate
    Inherits XtraUserControl

    Private ReadOnly lblCaption As New LabelControl With {.Dock = DockStyle.Left, .Text = "File name template: "}
    Private ReadOnly txtTemplate As New TextEdit With {.Dock = DockStyle.Fill}
    Private _ProfileID As String
    Private _ShowFilenameTemplate As Boolean

    Public Property ConnectionString As String
    Public Property UserID As String

    Public Property ProfileID As String
        Get
            Return _ProfileID
        End Get
        Set(ByVal value As String)
            _ProfileID = value
            If Created Then FillTemplate()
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
        txtTemplate.Properties.ReadOnly = True
        Controls.Add(txtTemplate)
        Controls.Add(lblCaption)
        Size = New Size(400, 24)
    End Sub

    Private Sub dvFilenameTemplate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then FillTemplate()
    End Sub

    ''' <summary>The template as shown.</summary>
    Friend ReadOnly Property TemplateText As String
        Get
            Return txtTemplate.Text
        End Get
    End Property

    Private Sub FillTemplate()
        Try
            txtTemplate.Text = ""
            If String.IsNullOrEmpty(_ProfileID) Then Exit Sub
            Using db As New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
                Dim strFormat As String = Convert.ToString(db.Value("SELECT FORMAT FROM PROFILEPROPMAPPING WHERE PROFILEID = @PROFILEID AND MAPPEDTO = @MAPPEDTO", "@PROFILEID", _ProfileID, "@MAPPEDTO", "FLNAME"))
                If strFormat = "" Then Exit Sub
                For Each dr As DataRow In db.Table("SELECT P.PROPERTYID, P.PROPERTYNAME FROM PROFILEPROPERTIES PP INNER JOIN PROPERTIES P ON P.PROPERTYID = PP.PROPERTYID WHERE PP.PROFILEID = @PROFILEID", "@PROFILEID", _ProfileID).Rows
                    strFormat = strFormat.Replace(dr("PROPERTYID").ToString.Trim, "{" & dr("PROPERTYNAME").ToString & "}")
                Next
                txtTemplate.Text = strFormat
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
