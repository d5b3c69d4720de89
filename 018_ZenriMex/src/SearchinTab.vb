' A search panel that gathers search text and a set of field checkboxes, saves the checked set to
' user defaults and raises an event for the host to run the search. The checkbox handlers keep the
' document-id option apart from the other six. They recompute whether the search button is enabled
' after every change. While the user types, logical operators are upper-cased and then colored by
' custom highlighting. On load, the saved checkbox string is parsed back into check states, which
' fires the same checked-changed handlers a click would.
Imports System.Globalization
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports MelranexBL
Imports DVCommon

Public Class SearchinTab

    ''' <summary>
    ''' Set when the previous EditValueChanging pass rewrote the text, so the next pass skips
    ''' normalizing once and clears the flag.
    ''' </summary>
    Private blntxteditvaluechanged As Boolean


    ''' <summary>
    ''' Search button clicked event for searching.
    ''' </summary>
    Public Event btnSearchClicked(ByVal blnName As Boolean, ByVal blnTextinfile As Boolean, ByVal blndesc As Boolean, ByVal blndocnotes As Boolean, ByVal blnindex As Boolean, ByVal blnvernotes As Boolean, ByVal blndocid As Boolean, ByVal txtsearch As String, cond As Integer)
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The condition argument is always raised as 2 from this button.
        Dim intcondition As Int16 = 2
        intcondition = 2
        ' Produces e.g. "chkName=True,chkTextInFiles=False,...,chkDocId=False", since Boolean
        ' formats as True/False. Each key must match a Case label in SearchinTab_Load exactly,
        ' including the singular "chkVerNote".
        Dim searchoptions As String = String.Format("chkName={0},chkTextInFiles={1},chkDesc={2},chkDocNotes={3},chkVerNote={4},chkIndex={5},chkDocId={6}", chkName.Checked, chkTextinFile.Checked, chkDesc.Checked, chkDocNotes.Checked, chkVerNotes.Checked, chkIndex.Checked, chkDocid.Checked)
        objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.searchtxtoptions, searchoptions)
        ' The search text is trimmed before it is handed to listeners.
        RaiseEvent btnSearchClicked(chkName.Checked, chkTextinFile.Checked, chkDesc.Checked, chkDocNotes.Checked, chkIndex.Checked, chkVerNotes.Checked, chkDocid.Checked, txtSearch.Text.Trim, intcondition)

    End Sub
    ''' <summary>
    ''' Enables the button only when the trimmed text is non-empty and at least one checkbox is
    ''' checked, so "   " with Name checked stays disabled. Any exception is swallowed and leaves
    ''' the button as it was.
    ''' </summary>
    Private Sub EnableDisablebtnsearch()
        Try
            If (txtSearch.Text.Trim = "") Then
                btnSearch.Enabled = False
            Else
                If (chkDocid.Checked = False And chkDesc.Checked = False And chkDocNotes.Checked = False And chkTextinFile.Checked = False And chkVerNotes.Checked = False And chkIndex.Checked = False And chkName.Checked = False) Then
                    btnSearch.Enabled = False
                Else
                    btnSearch.Enabled = True
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub
#Region "for mutual exclusive seach option in Content browse."
    ''' <summary>
    ''' Document id excludes every other option. Checking it clears and disables the six others.
    ''' Unchecking re-enables them but does not restore their earlier checks. Clearing the others
    ''' fires their handlers, but they only call UNCheckDocid when becoming checked, so this does
    ''' not loop back.
    ''' </summary>
    Private Sub chkDocid_CheckedChanged(sender As Object, e As EventArgs) Handles chkDocid.CheckedChanged
        If chkDocid.Checked = True Then
            chkDesc.Checked = False
            chkDocNotes.Checked = False
            chkTextinFile.Checked = False
            chkVerNotes.Checked = False
            chkIndex.Checked = False
            chkName.Checked = False
            chkDesc.Enabled = False
            chkDocNotes.Enabled = False
            chkTextinFile.Enabled = False
            chkVerNotes.Enabled = False
            chkIndex.Enabled = False
            chkName.Enabled = False
        Else
            chkDesc.Enabled = True
            chkDocNotes.Enabled = True
            chkTextinFile.Enabled = True
            chkVerNotes.Enabled = True
            chkIndex.Enabled = True
            chkName.Enabled = True
        End If

        EnableDisablebtnsearch()
    End Sub
    ''' <summary>
    ''' Unchecking raises chkDocid_CheckedChanged, which re-enables the other six boxes.
    ''' </summary>
    Private Sub UNCheckDocid()
        chkDocid.Checked = False
    End Sub


    ''' <summary>
    ''' Each of the six field handlers follows one pattern: becoming checked drops document id, and
    ''' every change re-evaluates the search button.
    ''' </summary>
    Private Sub chkDesc_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesc.CheckedChanged
        If chkDesc.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub

    Private Sub chkDocNotes_CheckedChanged(sender As Object, e As EventArgs) Handles chkDocNotes.CheckedChanged
        If chkDocNotes.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub

    Private Sub chkIndex_CheckedChanged(sender As Object, e As EventArgs) Handles chkIndex.CheckedChanged
        If chkIndex.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub

    Private Sub chkName_CheckedChanged(sender As Object, e As EventArgs) Handles chkName.CheckedChanged
        If chkName.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub

    Private Sub chkTextinFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkTextinFile.CheckedChanged
        If chkTextinFile.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub

    Private Sub chkVerNotes_CheckedChanged(sender As Object, e As EventArgs) Handles chkVerNotes.CheckedChanged
        If chkVerNotes.Checked = True Then
            UNCheckDocid()
        End If
        EnableDisablebtnsearch()
    End Sub
#End Region

    ''' <summary>
    ''' Runs on EditValueChanging, before the typed value commits, and rewrites e.NewValue in place.
    ''' Replace with CompareMethod.Text matches any casing, so "cats and dogs" becomes "cats AND
    ''' dogs" and " Or " becomes " OR ". Only space-delimited operators match, so a leading "not "
    ''' or a trailing " or" is left as typed.
    ''' </summary>
    Private Sub txtSearch_EditValueChanged(sender As Object, e As ChangingEventArgs) Handles txtSearch.EditValueChanging
        Try
            If (blntxteditvaluechanged = False) Then
                If e.NewValue IsNot Nothing Then
                    Dim strOriginal As String = CStr(e.NewValue)
                    If (e.NewValue.ToUpperInvariant.Contains(" NOT ")) Then
                        blntxteditvaluechanged = True
                        e.NewValue = Replace(e.NewValue, " not ", " NOT ", 1, -1, CompareMethod.Text)
                    End If
                    If (e.NewValue.ToUpperInvariant.Contains(" OR ")) Then
                        blntxteditvaluechanged = True
                        e.NewValue = Replace(e.NewValue, " or ", " OR ", 1, -1, CompareMethod.Text)
                    End If
                    If (e.NewValue.ToUpperInvariant.Contains(" AND ")) Then
                        blntxteditvaluechanged = True
                        e.NewValue = Replace(e.NewValue, " and ", " AND ", 1, -1, CompareMethod.Text)
                    End If
                    ' The flag stays set only when the text really changed, so typing an already
                    ' upper-case "a AND b" does not make the next keystroke skip normalization.
                    blntxteditvaluechanged = Not String.Equals(CStr(e.NewValue), strOriginal, StringComparison.Ordinal)
                End If
            Else
                ' The pass right after a rewrite does no normalizing and only resets the flag.
                blntxteditvaluechanged = False
            End If

            EnableDisablebtnsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Highlighting is painted over the displayed text and never changes the value.
    ''' </summary>
    Private Sub txtSearch_CustomHighlightText(sender As Object, e As DevExpress.XtraEditors.TextEditCustomHighlightTextEventArgs) Handles txtSearch.CustomHighlightText
        Dim customHilightColor As Color = Color.FromArgb(255, 0, 102, 255)

        Try
            ' Colors four characters from the first "W/" only, e.g. "w/15" in "a w/15 b". Longer
            ' distances such as "w/150" are cut off after four characters.
            If e.Text.ToUpperInvariant.Contains("W/") Then
                e.HighlightRange(e.Text.ToUpperInvariant.IndexOf("W/"), 4, customHilightColor)
            End If

            If e.Text.ToUpperInvariant.Contains(" NOT ") Then
                ' The range starts at the space before NOT, so "a not b" colors " not" at index 1.
                ' Only the first match is colored.
                e.HighlightRange(e.Text.ToUpperInvariant.IndexOf(" NOT "), 4, customHilightColor)
            End If
            ' A query opening with NOT has no leading space, so this colors "NOT " from index 0.
            If e.Text.ToUpperInvariant.StartsWith("NOT ") Then
                e.HighlightRange(e.Text.ToUpperInvariant.IndexOf("NOT "), 4, customHilightColor)
            End If
            If e.Text.ToUpperInvariant.Contains(" OR ") Then
                ' Unlike NOT and W/, HighlightRanges colors every occurrence of " OR " and " AND
                ' ", ignoring case.
                e.HighlightRanges(" OR ", customHilightColor, CompareOptions.IgnoreCase)
            End If
            If e.Text.ToUpperInvariant.Contains(" AND ") Then
                e.HighlightRanges(" AND ", customHilightColor, CompareOptions.IgnoreCase)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            ' The usage tooltip is built only when the pointer is over the content-search message
            ' label. Other controls get no info from this handler.
            If e.SelectedControl Is lblContentSearchMsg Then

                ' HTML text must be on for the <b>, <i>, <br/> and <color> tags in the usage text
                ' to render.
                ToolTipController1.AllowHtmlText = True

                ' The operator samples use the same 0,102,255 blue as customHilightColor in the
                ' text box highlighting.
                Dim strUsage As String = "1.  Single Word - finds all forms of the word.  " & vbCrLf & " <i>Example: search for <b>photograph</b> will find photography, photographs, photographer.<br/> You can also use wildcard, for example <b>photo*</b>, to find all words <b>starting</b> with photo. </i>" & vbCrLf & " " & vbCrLf & "2.  Multiple Words – finds words within 3 words of each other. " & vbCrLf & "<i>Example: <b>blurry photographs</b> finds documents with text –  objects were <b>blurry</b> in the <br/>evidence <b>photographs</b> we  reviewed. </i>" & vbCrLf & " " & vbCrLf & "3. To find <b>exact word</b> or <b>exact phrase</b> enclose them in quotes " & vbCrLf & "<i>Example: ""Blurry Photographs"" only finds text with search words next to each other.</i>" & vbCrLf & vbCrLf & "4. <b>AND, OR, NOT</b> – You may use these logical operators between words. " & vbCrLf & "<i>Example: John <color= 0,102,255>AND</color> Smith<color= 0,102,255> NOT</color> Doe, John <color= 0,102,255>AND</color> Doe <color= 0,102,255>OR</color>Jane <color= 0,102,255>AND</color>  Doe</i>" & vbCrLf & " " & vbCrLf & "5. <b>Proximity Searches</b> – finds words within specified distance of each other.  " & vbCrLf & "<i>Example: word1 <color= 0,102,255>w/15</color> word2 (word1 within 15 words of word2) 555 </i>"
                Dim strTitle As String = "Content Search Usage Reference: "
                e.Info = New DevExpress.Utils.ToolTipControlInfo(lblContentSearchMsg, strUsage, strTitle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the checkbox states saved by btnSearch_Click. Only "=True" entries are acted on, so
    ''' False or unrecognized entries leave a box at its designer default.
    ''' </summary>
    Private Sub SearchinTab_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'set the values in search search tab label from user defaults.
        Dim strCurrentOptions() As String = CStr(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.searchtxtoptions, Nothing)).Split(",")
        Dim strTerms As String
        For Each strTerms In strCurrentOptions
            ' Setting Checked here fires the CheckedChanged handlers, so exclusivity and button
            ' state are applied. Because "chkDocId" is written last, a saved document-id check
            ' clears any field boxes restored before it.
            Select Case strTerms
                Case "chkName=True"
                    chkName.Checked = True
                Case "chkTextInFiles=True"
                    chkTextinFile.Checked = True
                Case "chkDesc=True"
                    chkDesc.Checked = True
                Case "chkDocNotes=True"
                    chkDocNotes.Checked = True
                Case "chkVerNote=True"
                    chkVerNotes.Checked = True
                Case "chkIndex=True"
                    chkIndex.Checked = True
                Case "chkDocId=True"
                    chkDocid.Checked = True
            End Select
        Next

        ' Gives the search button the current skin's primary fill color.
        btnSearch.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Primary
        ' Focus plus SelectAll means the first keystroke replaces any text already in the box.
        txtSearch.Focus()
        txtSearch.SelectAll()
    End Sub
End Class
