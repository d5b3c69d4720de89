' Manages a side dock panel, dcProfileProp, that stacks up to three panes: profile, description
' group and document notes, with two splitters between them. The panes are toggled and re-docked
' so that profile sits at the top, description fills the middle and notes sit at the bottom. The
' dock panel is shown when the first pane opens and hidden when the last one closes. It also
' handles events from the PDF control: hiding the panel before a document closes, sending save
' requests to savenewdoc, and writing the document back to the database after a save in EDIT mode.
Imports DVCommon
Imports System.IO
Imports DevExpress.XtraBars.Docking

Partial Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Splitter Main window"

    ''' <summary>
    ''' Hides the description pane and the splitter above it, then lets the remaining pane fill.
    ''' When profile and notes are both still visible, only the profile is set to fill, because the
    ''' ElseIf is skipped. If no pane is left, the whole dock panel is hidden rather than left empty
    ''' on screen.
    ''' </summary>
    Private Sub cmdCloseDesc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCloseDesc.Click
        Try
            SplitterControl1.Visible = False
            grpDesc.Visible = False
            If ProfileWindow.Visible = True Then
                ProfileWindow.Dock = DockStyle.Fill
            ElseIf DocNotesWindow.Visible = True Then
                DocNotesWindow.Dock = DockStyle.Fill
            End If
            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False Then
                Me.dcProfileProp.Visibility = DockVisibility.Hidden
            End If
        Catch ex As Exception
            ' Errors are logged and shown in a message box only when show_error is set; nothing is
            ' rethrown, so the form stays open.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the notes pane's ControlClosed event and is also called directly by Shownotes after
    ''' it hides notes. It hides the lower splitter first. When all panes are hidden, the dock panel
    ''' is hidden too. When description is the only pane left, it fills the panel. When the profile
    ''' stays visible, the docking is left as it is.
    ''' </summary>
    Private Sub DocNotesWindow_ControlClosed() Handles DocNotesWindow.ControlClosed
        Try
            SplitterControl2.Visible = False

            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False And grpDesc.Visible = False Then
                Me.dcProfileProp.Visibility = DockVisibility.Hidden
            ElseIf ProfileWindow.Visible = False And grpDesc.Visible = True Then
                grpDesc.Dock = DockStyle.Fill
                If ProfileWindow.Visible = True And grpDesc.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = False
                End If

            End If


        Catch ex As Exception
            ' Logs through WriteLogError and shows no message box.
            WriteLogError(LogLocation.DVClient, ex)
        End Try
    End Sub

#End Region

#Region "Event Handlers"
    Private Sub pdfctrl_OnEvent(ByVal sender As System.Object, ByVal e As AxPDFXEdit._IPXV_ControlEvents_OnEventEvent) Handles pdfctrl.OnEvent
        Try

            ' Before the active document closes in NEW, Compare or OpenDoc mode, the dock panel is
            ' hidden; EDIT mode keeps it open.
            If e.nEventID = eventIdActiveDocBeforeClose Then
                If strmode = "NEW" Or strmode = "Compare" Or strmode = "OpenDoc" Then
                    Me.dcProfileProp.Visibility = DockVisibility.Hidden
                End If
            ElseIf e.nEventID = evendidaskforsavedest Then
                ' For NEW and Compare documents, the control's request for a save destination is
                ' answered by savenewdoc(False). The flag is set before that call, and the event
                ' is then reported back to the control as handled.
                If strmode = "NEW" Or strmode = "Compare" Then
                    blnfromEventSaveDest = True
                    savenewdoc(False)
                    e.pEvent.Handled = True
                    e.pEvent.Result = 1
                End If

            ElseIf e.nEventID = eventidAfterSave Then
                ' Only EDIT mode with CheckoutMode.EditInMelranex writes back after a save. Other
                ' modes and checkout modes leave the database untouched here.
                If strmode = "EDIT" And chmode = CheckoutMode.EditInMelranex Then
                    ' Columns and values are parallel lists matched by position, so each column
                    ' Add must stay paired with its value Add in the same order.
                    Dim arrCol1 As New ArrayList
                    Dim arrVal1 As New ArrayList
                    Dim byt As Byte()
                    ' The document is serialised into memory: IStreamWrapper adapts the
                    ' MemoryStream for WriteTo, and the bytes are copied out with ToArray before
                    ' the stream is disposed.
                    Using fs As New MemoryStream
                        Dim stm As New IStreamWrapper(fs)
                        pdfctrl.Doc.CoreDoc.WriteTo(stm, Nothing, 0)
                        byt = fs.ToArray
                    End Using
                    arrCol1.Add("FID")
                    ' FID is only the file name part of strFullParentIDPath, so a path ending in
                    ' "\abc.pdf" gives "abc.pdf".
                    arrVal1.Add(System.IO.Path.GetFileName(strFullParentIDPath))
                    arrCol1.Add("DOCUMENT")
                    arrVal1.Add(byt)
                    arrCol1.Add("HASCODEB")
                    ' The hash is taken over the same byte array stored in DOCUMENT, so the two
                    ' columns describe the same content.
                    arrVal1.Add(ModMain.GetHash(byt))

                    objDB.storeProcedureNonQuery("AUTOSAVEDOCUMENT", arrCol1, arrVal1)
                    byt = Nothing
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the profile pane. If it is already visible, closing goes through
    ''' cmdCloseProfile_Click; otherwise the pane is shown and the layout is rebuilt.
    ''' </summary>
    Public Sub ShowProfile()
        Try
            If ProfileWindow.Visible = True Then
                cmdCloseProfile_Click(cmdCloseProfile, Nothing)
            Else
                ' Checked before ProfileWindow is made visible, so it is true only when the panel
                ' goes from no panes to one.
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    Me.dcProfileProp.Visibility = DockVisibility.Visible
                End If
                ProfileWindow.Visible = True
                ' The four branches cover every combination of description and notes. For example,
                ' with only notes visible, profile docks top, splitter 1 appears and notes fill
                ' the rest.
                If grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Fill
                    SplitterControl1.Visible = False
                    SplitterControl2.Visible = False
                ElseIf grpDesc.Visible = True And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                ElseIf grpDesc.Visible = False And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Fill
                ElseIf grpDesc.Visible = True And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                    ' Z-order decides the order in which docked controls take space. Only this
                    ' three-panel branch sends the notes control to the back, so it docks first.
                    DocNotesWindow.SendToBack()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the notes pane. Hiding it is followed by DocNotesWindow_ControlClosed, which re-lays
    ''' out the remaining panes.
    ''' </summary>
    Public Sub Shownotes()
        Try
            If DocNotesWindow.Visible = True Then
                DocNotesWindow.Visible = False
                DocNotesWindow_ControlClosed()
            Else
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    Me.dcProfileProp.Visibility = DockVisibility.Visible
                End If
                DocNotesWindow.Visible = True
                ' Notes fill only when they are the sole pane; the branches below handle the other
                ' layouts, where notes dock at the bottom below the description or fill below the
                ' profile.
                If ProfileWindow.Visible = False And grpDesc.Visible = False Then
                    DocNotesWindow.Dock = DockStyle.Fill
                End If
                If ProfileWindow.Visible = True And grpDesc.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                ElseIf ProfileWindow.Visible = True And grpDesc.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Fill
                ElseIf ProfileWindow.Visible = False And grpDesc.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the description pane. Closing reuses cmdCloseDesc_Click and passes Nothing as event
    ''' args, which that handler never reads.
    ''' </summary>
    Public Sub Showdesc()
        Try
            If grpDesc.Visible = True Then
                cmdCloseDesc_Click(cmdCloseDesc, Nothing)
            Else
                If ProfileWindow.Visible = False And grpDesc.Visible = False And DocNotesWindow.Visible = False Then
                    Me.dcProfileProp.Visibility = DockVisibility.Visible
                End If
                grpDesc.Visible = True
                ' Description fills in every branch. Profile moves to the top and notes to the
                ' bottom whenever they are visible, and each needs its own splitter shown.
                If ProfileWindow.Visible = False And DocNotesWindow.Visible = False Then
                    grpDesc.Dock = DockStyle.Fill
                ElseIf ProfileWindow.Visible = True And DocNotesWindow.Visible = False Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                ElseIf ProfileWindow.Visible = False And DocNotesWindow.Visible = True Then
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                ElseIf ProfileWindow.Visible = True And DocNotesWindow.Visible = True Then
                    ProfileWindow.Dock = DockStyle.Top
                    SplitterControl1.Visible = True
                    grpDesc.Dock = DockStyle.Fill
                    SplitterControl2.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
