''' <summary>
''' The add-in's task pane beside a document of the vault (AddDVTaskPane): the document's profile
''' with its index values (editable, with Save, while the document is checked out), its notes and its
''' description; version is the document's version for the window's caption. Which parts show, and
''' how they share the pane, is the user's choice (Usertileshownsetting; ThisAddIn.SetRightPanel).
''' </summary>
Public Class MelranexPanel
    Inherits UserControl

    ''' <summary>The document's version (CONTAINER.VERSIONS).</summary>
    Public version As String = ""
    Friend WithEvents profProperty As ProfileProperty.ProfileProperty
    Friend WithEvents cmdsaveprof As Button
    Friend DockPanelProfile As Panel
    Friend pnlProfile As Panel
    Friend pnlProperty As Panel
    Friend pnlNotes As Panel
    Friend pnlTask As Panel
    Friend SpiltpropertyNotes As Splitter
    Friend spiltNotesTasks As Splitter
    ''' <summary>The document's notes.</summary>
    Friend ctlDocsNote As TextBox
    ''' <summary>The document's description.</summary>
    Friend ctlDocsDesc As TextBox

    ''' <param name="strTag">The document's id in the vault.</param>
    ''' <param name="blnEdit">The document is checked out: its index values can be changed and saved.</param>
    Public Sub New(ByVal strTag As String, ByVal blnEdit As Boolean)
        profProperty = New ProfileProperty.ProfileProperty With {.Dock = DockStyle.Fill}
        cmdsaveprof = New Button With {.Text = My.Resources.dvSaveProfile, .Dock = DockStyle.Bottom, .Visible = blnEdit}
        pnlProperty = New Panel With {.Dock = DockStyle.Top, .Height = 220}
        pnlProperty.Controls.Add(profProperty)
        pnlProperty.Controls.Add(cmdsaveprof)
        ctlDocsNote = New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        pnlNotes = New Panel With {.Dock = DockStyle.Fill}
        pnlNotes.Controls.Add(ctlDocsNote)
        ctlDocsDesc = New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}
        pnlTask = New Panel With {.Dock = DockStyle.Bottom, .Height = 100}
        pnlTask.Controls.Add(ctlDocsDesc)
        SpiltpropertyNotes = New Splitter With {.Dock = DockStyle.Top}
        spiltNotesTasks = New Splitter With {.Dock = DockStyle.Bottom}
        pnlProfile = New Panel With {.Dock = DockStyle.Fill}
        ' Docked controls are laid out from the last added: the profile at the top, the description
        ' at the bottom, the notes filling what is left.
        pnlProfile.Controls.AddRange(New Control() {pnlNotes, spiltNotesTasks, pnlTask, SpiltpropertyNotes, pnlProperty})
        DockPanelProfile = New Panel With {.Dock = DockStyle.Fill}
        DockPanelProfile.Controls.Add(pnlProfile)
        Controls.Add(DockPanelProfile)

        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT VERSIONS, NOTES, FILEDESC FROM CONTAINER WHERE FILEID=@FILEID", New ArrayList From {"FILEID"}, New ArrayList From {strTag})
            If dt.Rows.Count > 0 Then
                version = CStr(dt.Rows(0)("VERSIONS") & "")
                ctlDocsNote.Text = CStr(dt.Rows(0)("NOTES") & "")
                ctlDocsDesc.Text = CStr(dt.Rows(0)("FILEDESC") & "")
            End If
            profProperty.clear_lkpProfile(strUserId, connectionString)
            profProperty.GetLookupData(strTag, True, False)
            profProperty.AllowEdit = blnEdit
            profProperty.Show_lkpProfile = blnEdit
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdsaveprof_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdsaveprof.Click
        Try
            profProperty.save_Property(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
