' Opens a client email composer and prefills it from a stored template. On load it turns one or
' more file ids into file paths and adds them as attachments. It then fills the To and Bcc token
' lists from the email collection. Finally it reads the template and sets the sender, the subject
' and the HTML body, passing property tables to FormatMailSubject and FormatMailBody. Load reads
' id and fileid, so both must be set before the form is shown. Any exception is logged and shown
' only when show_error is true.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DVCommon


Partial Public Class frmEmailTemplate_Client
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents TknBcc As DevExpress.XtraEditors.TokenEdit
    Friend WithEvents TknTo As DevExpress.XtraEditors.TokenEdit
    Friend WithEvents DvAttachment1 As dvAttachment.dvAttachment
    Friend WithEvents txtSub As System.Windows.Forms.TextBox
    Friend WithEvents rcmessage As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents EditPageFooterItem1 As DevExpress.XtraRichEdit.UI.EditPageFooterItem
    Friend WithEvents InsertPageNumberItem1 As DevExpress.XtraRichEdit.UI.InsertPageNumberItem
    Friend WithEvents InsertPageCountItem1 As DevExpress.XtraRichEdit.UI.InsertPageCountItem
    Friend WithEvents InsertTextBoxItem1 As DevExpress.XtraRichEdit.UI.InsertTextBoxItem
    Friend WithEvents InsertSymbolItem1 As DevExpress.XtraRichEdit.UI.InsertSymbolItem
    Friend WithEvents btnAdrsbook As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents txtFrom As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' id selects the template and the title; fileid holds a single file id or several ids joined
    ''' by the ♠ character.
    ''' </summary>
    Dim id, fileid As String

    Dim dtindex As DataTable
    Dim dtallindex As DataTable

    Dim emltmp As New MelranexBL.EMAILTEMPLATES
    Dim FROMNAME As String = ""
    Private MailRegex As New Regex("^[-a-zA-Z0-9!#$%&'*+/=?^_`{|}~]+(?:\.[-a-zA-Z0-9!#$%&'*+/=?^_`{|}~]+)*@(?:[a-zA-Z0-9]([-a-zA-Z0-9]{0,61}[a-zA-Z0-9])?\.)*([a-zA-Z]{2,6})$", RegexOptions.Compiled)

    Private Sub frmEmailTemplate_Client_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            LoadApplicationIcon(Me)
            ' This one template id gets a fixed "Quick Email" title; every other id prefixes the
            ' application title to the designer title.
            If id = "EM00000011" Then
                Me.Text = ModMain.strDVTitleClient + " - Quick Email"
            Else
                Me.Text = ModMain.strDVTitleClient + " - " & Me.Text
            End If


            ' Without a separator only an id starting with "FL" is attached; ids from the split
            ' branch are attached without that prefix test.
            If fileid.Contains("♠") = False Then
                If fileid.StartsWith("FL") Then
                    Dim savedocpath As String
                    ' For an id longer than 10 characters, the first 10 name the container and the
                    ' full id names a version, so the version's SAVEASEXTNAME replaces the file
                    ' name in the container's folder.
                    If fileid.Length > 10 Then
                        Dim ext As String = CStr(objDB.cmdExecuteScalar("SELECT SAVEASEXTNAME FROM FILEVERSION WHERE FILEID='" & fileid.Replace("'", "''") & "'", False))
                        savedocpath = CStr(objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & fileid.Substring(0, 10).Replace("'", "''") & "'", False))
                        ' "-1" marks a missing path; it is left untouched here so the check below
                        ' skips the attachment.
                        If savedocpath <> "-1" Then savedocpath = IO.Path.GetDirectoryName(savedocpath) & "\" & ext
                    Else
                        savedocpath = CStr(objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & fileid.Replace("'", "''") & "'", False))
                    End If
                    If savedocpath <> "-1" Then
                        DvAttachment1.AddListItem(savedocpath, fileid, "")
                    End If
                End If
            Else
                ' Each piece takes the same lookup; an empty piece, such as one after a trailing
                ' separator, has length 0 and takes the short-id branch.
                Dim fids() As String = fileid.Split("♠"c)
                For Each f As String In fids
                    Dim savedocpath As String
                    If f.Length > 10 Then
                        Dim ext As String = CStr(objDB.cmdExecuteScalar("SELECT SAVEASEXTNAME FROM FILEVERSION WHERE FILEID='" & f.Replace("'", "''") & "'", False))
                        savedocpath = CStr(objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & f.Substring(0, 10).Replace("'", "''") & "'", False))
                        If savedocpath <> "-1" Then savedocpath = IO.Path.GetDirectoryName(savedocpath) & "\" & ext
                    Else
                        savedocpath = CStr(objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & f.Replace("'", "''") & "'", False))
                    End If
                    If savedocpath <> "-1" Then
                        DvAttachment1.AddListItem(savedocpath, f, "")
                    End If
                Next
            End If


            ' All property ids and names, handed to the formatting helpers together with dtindex.
            dtallindex = objDB.cmdDataTable("SELECT PROPERTYID,PROPERTYNAME FROM PROPERTIES")


            ' Loads the current user's own addresses plus every entry whose VISIBILITY is 0.
            Dim dtalluser As DataTable = objDB.cmdDataTable("SELECT USERID, EMAILID,ENAME FROM EMAILCOLLECTION WHERE USERID='" & strUserId.Replace("'", "''") & "' OR VISIBILITY =0")


            For Each dr As DataRow In dtalluser.Rows
                ' A row that fails to convert, for example a null ENAME, is skipped so the
                ' remaining contacts still load.
                Try
                    TknTo.Properties.Tokens.Add(New DevExpress.XtraEditors.TokenEditToken(CStr(dr("ENAME")), dr("EMAILID")))
                    TknBcc.Properties.Tokens.Add(New DevExpress.XtraEditors.TokenEditToken(CStr(dr("ENAME")), dr("EMAILID")))
                Catch
                End Try
            Next


            ' The sender, subject and body are filled only when the template lookup returns True.
            If emltmp.GetEmailTemplateDetails(id) Then

                ' The label shows "Name<address>", while Tag keeps the bare address.
                txtFrom.Text = SMTPSettings.SenderName + "<" + SMTPSettings.SenderEmail + ">"
                FROMNAME = SMTPSettings.SenderName
                txtFrom.Tag = SMTPSettings.SenderEmail

                addtokens(emltmp)
                txtSub.Text = FormatMailSubject(dtallindex, dtindex, emltmp.SUBJECT)
                rcmessage.HtmlText = FormatMailBody(dtallindex, dtindex, emltmp.MESSAGE)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try


    End Sub

    Public Sub New()
        InitializeComponent()
        Me.ShowInTaskbar = True
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
End Class
