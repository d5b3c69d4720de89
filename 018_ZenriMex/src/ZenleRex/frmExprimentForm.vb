' A test form whose buttons each run one separate action against the document code, the registry,
' MAPI mail or the Windows shell, with no data passed from one handler to another. Several
' document actions create a short-lived clsFile and call one method on it, while others call
' shared clsFile methods directly. The Openvault dialog is kept in the WithEvents field f so that
' its NewCabinetFolder event reaches a handler on this form while the dialog is open. Mailing
' needs a fixed order: the MAPI session signs on before a message is composed with that session's
' id, and signs off in a Finally block.
Imports ZenriMex
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports Openvault.Openvault.clsOVGeneral
Imports WK_CabinetExplorer
Imports System.ComponentModel.Design
Imports MelraNexApp
Imports DevExpress.XtraGrid
Namespace Global.ZenleRex
Public Class frmExprimentForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        ' The dialog is stored in the WithEvents field rather than a local, so f_NewCabinetFolder
        ' receives its events while ShowDialog blocks; after Dispose the field still holds the
        ' disposed dialog until the next click.
        f = New Openvault.frmOpenvault(MainModule.strUserId, "PDF", "Do Hell wid this file name", False, "*.msg", "DV", False)
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Scans every CLSID subkey under the current user's classes and raises intCount for each one
    ''' whose InprocServer32 key has a non-empty Class value.
    ''' </summary>
    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        Dim intCount As Integer = 1
        Try
            Dim strVersion As String
            Dim strclassids() As String
            Using keyClsid As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Classes\CLSID\")
                ' The subkey names are copied into an array before the root key closes, so each
                ' pass of the loop opens its own subkey by full path.
                strclassids = keyClsid.GetSubKeyNames
            End Using

            For i As Integer = 0 To strclassids.Length - 1
                ' OpenSubKey returns Nothing for a CLSID with no InprocServer32 key, and the call
                ' on it then throws; this inner Catch turns that into a skip to the next CLSID
                ' instead of ending the scan.
                Try
                    Using keyInproc As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Classes\CLSID\" & strclassids(i) & "\InprocServer32", False)
                        strVersion = keyInproc.GetValue("Class")
                    End Using
                    If strVersion <> "" Then
                        intCount = intCount + 1
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            ' Reached when the CLSID root itself cannot be opened or listed.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private objColChooser As frmColumnChooser
    Private arrCutCopyList As ArrayList
    Private arrDragDropList As ArrayList
    ''' <summary>
    ''' On load, applies clsFile.FileCutOrCopy to the node focused in the main form's explorer tree;
    ''' an error is shown only while Show_Error is True.
    ''' </summary>
    Private Sub frmExprimentForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim objfile As New clsFile
            objfile.FileCutOrCopy(MainModule.objMain.trvExplorer.FocusedNode)
            objfile = Nothing
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        Dim objfile As New clsFile
        objfile.FileOpen(False)
    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        Dim objfile As New clsFile
        objfile.CheckOut(False)

    End Sub

    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click
        Dim objfile As New clsFile
        Dim btUnReadDocs As New Boolean
        objfile.CheckIn(btUnReadDocs, True, Nothing)
    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        clsFile.UndoCheckOut()
    End Sub

    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click

        clsFile.Export(Nothing, "", True)
    End Sub

    Private Sub cmdChangeColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeColumn.Click
        Try

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub SimpleButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton9.Click
        Try
            Using f As New frmRuleWizard(True, 0)
                f.ShowDialog()
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private WithEvents f As Openvault.frmOpenvault

    Private Sub f_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles f.NewCabinetFolder
        NewCabinetFolder(blnIsFolder, strpath, False)

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Packs the dragged item's Tag into an ArrayList inside a DataObject, adding a shell ID list
    ''' format only when imgList is set.
    ''' </summary>
    Private Sub lv1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)
        Dim array As New ArrayList
        Dim eff As DragDropEffects
        Dim intCntr As Integer
        Dim lvItem As ListViewItem
        array.Add(lvItem.Tag)
        intCntr = intCntr + 1
        Dim dataObj As New DataObject()
        Dim imgList As Object
        With dataObj
            If imgList IsNot Nothing Then
                .SetData("Shell IDList Array", True, imgList)
            End If
            .SetData(array)
        End With

        ' A right-button drag also permits Link, while a left-button drag permits only Copy or
        ' Move.
        If (e.Button = MouseButtons.Right) Then
            eff = DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link
        Else
            eff = DragDropEffects.Copy Or DragDropEffects.Move
        End If
        clsFile.FileOpen(False)
        mySocket.SendMessage(mySocket.clientsocket, "DOW5\\fileserver.example\c\a.txt>")

    End Sub


    ''' <summary>
    ''' The inner Catch shows errors only when Show_Error is True; the outer one shows any error.
    ''' Finally treats a nonzero SessionID as True, so SignOff runs only after a session was opened.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Try
                AxMAPISession1.SignOn()
                Call mailAsAttachment()
                ' DoEvents lets queued window messages run before Finally signs off.
                Application.DoEvents()
            Catch ex As Exception
                If Show_Error = True Then
                    MsgBox(ex.ToString)
                End If
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If AxMAPISession1.SessionID Then
                AxMAPISession1.SignOff()
            End If

        End Try

    End Sub
    Public Sub mailAsAttachment()
        Try

            ' Compose starts a new message in the session whose id was copied from AxMAPISession1,
            ' so SignOn must already have succeeded. Index 0 and position 0 make the file the
            ' first attachment, placed at the start of the note text, and Send(True) shows the
            ' mail dialog before sending.
            With AxMAPIMessages1
                .SessionID = AxMAPISession1.SessionID
                .Compose()
                .MsgSubject = " "
                .MsgNoteText = " "
                .AttachmentIndex = 0
                .AttachmentPosition = 0
                .AttachmentPathName = "c:\test1.txt" 'e.g. C:\ADataFile.AXD
                Call .Send(True)
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PictureEdit1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SimpleButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton10.Click
        ' rundll32 calls shell32's OpenAs_RunDLL entry point, which opens the Windows Open With
        ' dialog for the named file.
        Shell("rundll32.exe shell32.dll,OpenAs_RunDLL C:\YServer.txt", AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Collects the ID column value of each selected row in the main form's active grid view into a
    ''' local ArrayList.
    ''' </summary>
    Public Sub BeforeGrid()
        Dim arrList As New ArrayList
        Try
            ' GetSelectedRows returns row handles. With nothing selected it returns an empty
            ' array, so the loop runs from 0 to -1 and adds nothing.
            Dim intRow() As Integer = objMain.gvActiveView.GetSelectedRows()
            Dim intCntr As Short
            For intCntr = 0 To intRow.Length - 1

                arrList.Add(objMain.gvActiveView.GetRowCellValue(intRow(intCntr), objMain.gvActiveView.Columns("ID")))

            Next
        Catch ex As Exception
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
