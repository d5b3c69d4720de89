Imports System.IO

''' <summary>
''' The client's preview of a vault document: part 013's document viewer (dvDocViewer) with the
''' preview's settings, its load call by file id, the viewer's events under the preview's names, and a
''' Split command that hands the shown PDF to the host as a file.
''' </summary>
Public Class PDFViewer
    Inherits UserControl

#Region "Types"
    Public Enum DocLoadType
        ByDefault
        Connection
        Archive
        ByID
    End Enum

    Public Enum AuditEvent
        ExportAs = 1
        PrintEvent = 2
    End Enum

    Public Class AuditEventArg
        Public Property AuditType As AuditEvent
        Public Property FileId As String
        Public Property ExportLocation As String
    End Class

    Public Class EmailAsAttachArg
        Public Property FileName As String
        Public Property FileContent As Stream
    End Class

    Public Class SaveToDVArg
        Public Property Filename As String
        Public Property FileContent As Stream
    End Class

    Public Class SplitDocArg
        Public Property FilePath As String
    End Class
#End Region

    Public Event AuditEventChanged(ByVal e As AuditEventArg)
    Public Event AttachAsEmailEventChanged(ByVal e As EmailAsAttachArg)
    Public Event SaveToDvEvent(ByVal e As SaveToDVArg)
    Public Event SplitDocEventChanged(ByVal e As SplitDocArg)
    Public Event ControlClosed()
    Public Event ShowFullScreen(ByVal e As DVCommon.Events.DocumentCheckoutArg)

    Private WithEvents viewer As New dvDocViewer.dvDocViewer With {.Dock = DockStyle.Fill}
    Private ReadOnly tools As New ToolStrip With {.Dock = DockStyle.Bottom, .GripStyle = ToolStripGripStyle.Hidden, .Visible = False}
    Private WithEvents btnSplit As New ToolStripButton("Split")
    Private mLoadType As DocLoadType
    Private mFileName As String

    Public Sub New()
        tools.Items.Add(btnSplit)
        Controls.Add(viewer)
        Controls.Add(tools)
    End Sub

#Region "Settings"
    Public Property ConnectionString As String
        Get
            Return viewer.ConnectionString
        End Get
        Set(ByVal value As String)
            viewer.ConnectionString = value
        End Set
    End Property

    Public Property DocumentLoadType As DocLoadType
        Get
            Return mLoadType
        End Get
        Set(ByVal value As DocLoadType)
            mLoadType = value
            viewer.DocumentLoadType = CType(CInt(value), DVCommon.ModMain.DocLoadType)
        End Set
    End Property

    Public Property FileID As String
        Get
            Return viewer.FileID
        End Get
        Set(ByVal value As String)
            viewer.FileID = value
        End Set
    End Property

    Public Property LookandFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Get
            Return viewer.LookandFeel
        End Get
        Set(ByVal value As DevExpress.LookAndFeel.UserLookAndFeel)
            viewer.LookandFeel = value
        End Set
    End Property

    Public Property ScaleFactor As Double
        Get
            Return viewer.ScaleFactor
        End Get
        Set(ByVal value As Double)
            viewer.ScaleFactor = value
        End Set
    End Property

    Public Property ShowCaption As Boolean
        Get
            Return viewer.ShowCaption
        End Get
        Set(ByVal value As Boolean)
            viewer.ShowCaption = value
        End Set
    End Property

    Public Property ShowDVCheckOutButton As Boolean
        Get
            Return Not viewer.DisableCheckOut
        End Get
        Set(ByVal value As Boolean)
            viewer.DisableCheckOut = Not value
        End Set
    End Property

    Public Property ShowDVPrintButton As Boolean
        Get
            Return Not viewer.DisablePrint
        End Get
        Set(ByVal value As Boolean)
            viewer.DisablePrint = Not value
        End Set
    End Property

    Public Property ShowDVSaveAsButton As Boolean
        Get
            Return Not viewer.DisableExportAs
        End Get
        Set(ByVal value As Boolean)
            viewer.DisableExportAs = Not value
        End Set
    End Property

    Public Property ShowSplitButton As Boolean
        Get
            Return tools.Visible
        End Get
        Set(ByVal value As Boolean)
            tools.Visible = value
        End Set
    End Property

    ''' <summary>True while the viewer shows its "no preview" message instead of a document.</summary>
    Public ReadOnly Property IsShowingNoPreview As Boolean
        Get
            Return viewer.LoadStatus <> dvDocViewer.dvDocViewer.DocumentLoadStatus.Success
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Shows vault document fileId (named fileName), marking the words of searchText. A read-only
    ''' preview offers no check-out.
    ''' </summary>
    Public Sub LoadDocument(ByVal fileId As String, ByVal fileName As String, ByVal searchText As String, ByVal userId As String, ByVal readOnlyPreview As Boolean)
        mFileName = fileName
        If readOnlyPreview Then viewer.DisableCheckOut = True
        viewer.PreviewDocument(fileId, fileName, searchText, userId)
        btnSplit.Enabled = Not IsShowingNoPreview AndAlso String.Equals(Path.GetExtension(If(fileName, "")), ".pdf", StringComparison.OrdinalIgnoreCase)
    End Sub

    ''' <summary>Shows the "no preview" message (or the password-protected one).</summary>
    Public Sub setnopreview(ByVal passwordProtected As Boolean)
        viewer.SetNoPreview(passwordProtected)
        btnSplit.Enabled = False
    End Sub

    ''' <summary>Closes the shown document.</summary>
    Public Sub CloseDoc()
        viewer.ReleaseGDPImage()
        viewer.SetNoPreview(False)
        viewer.FileID = Nothing
        mFileName = Nothing
        btnSplit.Enabled = False
    End Sub

#Region "Events"
    Private Sub viewer_AuditEventChanged(ByVal e As dvDocViewer.dvDocViewer.AuditEventArg) Handles viewer.AuditEventChanged
        RaiseEvent AuditEventChanged(New AuditEventArg With {.AuditType = CType(CInt(e.AuditType), AuditEvent), .FileId = e.FileId, .ExportLocation = e.ExportLocation})
    End Sub

    Private Sub viewer_AttachAsEmailEventChanged(ByVal e As dvDocViewer.dvDocViewer.EmailAsAttachArg) Handles viewer.AttachAsEmailEventChanged
        RaiseEvent AttachAsEmailEventChanged(New EmailAsAttachArg With {.FileName = e.FileName, .FileContent = e.FileContent})
    End Sub

    Private Sub viewer_SaveToDvEventChanged(ByVal e As dvDocViewer.dvDocViewer.SaveToDVArg) Handles viewer.SaveToDvEventChanged
        RaiseEvent SaveToDvEvent(New SaveToDVArg With {.Filename = e.FileName, .FileContent = e.FileContent})
    End Sub

    Private Sub viewer_ControlClosed() Handles viewer.ControlClosed
        RaiseEvent ControlClosed()
    End Sub

    Private Sub viewer_ShowFullScreen(ByVal e As DVCommon.Events.DocumentCheckoutArg) Handles viewer.ShowFullScreen
        RaiseEvent ShowFullScreen(e)
    End Sub

    ''' <summary>Writes the shown PDF to a temporary file and hands its path to the host to split.</summary>
    Private Sub btnSplit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSplit.Click
        Dim content = ReadDocument(viewer.FileID)
        If content Is Nothing Then Return
        Dim folder = Path.Combine(Path.GetTempPath(), "Melranex", "Split")
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, If(String.IsNullOrEmpty(mFileName), viewer.FileID & ".pdf", Path.GetFileName(mFileName)))
        IO.File.WriteAllBytes(file, content)
        RaiseEvent SplitDocEventChanged(New SplitDocArg With {.FilePath = file})
    End Sub

    ''' <summary>The vault document's content, read the way the viewer reads it.</summary>
    Private Function ReadDocument(ByVal fileId As String) As Byte()
        If String.IsNullOrEmpty(fileId) OrElse String.IsNullOrEmpty(ConnectionString) Then Return Nothing
        Using db As New DBOperation.clsSQLDBOperation(ConnectionString)
            Using command As New SqlServerStandIn.SqlCommand("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = @FILEID", db.sqlcon)
                command.Parameters.AddWithValue("@FILEID", fileId)
                Return TryCast(command.ExecuteScalar(), Byte())
            End Using
        End Using
    End Function
#End Region

End Class
