Imports DevExpress.XtraEditors

''' <summary>
''' What a profile's values make (frmAddProfile's "mapping" button): the file name (FLNAME), the
''' description (FLDESC), the notes (FLNOTE), the base location the documents are filed under
''' (BASLOC) and the folders made under it (DYNLOC). Edits the rows of the profile's mapping table
''' the caller passes in; the caller saves them with the profile. FORMAT holds property ids and
''' tokens (&lt;&lt;FILENAME&gt;&gt;, &lt;&lt;YYYY&gt;&gt;, ...); FORMATNAME shows the same text with
''' [property names], for BASLOC the folder's path. New rows get negative MAPIDs until saved.
''' </summary>
Public Class frmPropFlnmMapping
    Inherits XtraForm

    Private ReadOnly strProfID As String
    Private ReadOnly dtprofMap As DataTable
    ' Property id -> name, and the date properties among them.
    Private ReadOnly dicNames As New Dictionary(Of String, String)
    Private ReadOnly lstDates As New List(Of String)
    Private ReadOnly strTargets() As String = {"FLNAME", "FLDESC", "FLNOTE", "BASLOC", "DYNLOC"}
    Private ReadOnly strTokens() As String = {"<<FILENAME>>", "<<DDMMYYYY>>", "<<MMDDYYYY>>", "<<YYYYMMDD>>", "<<DD>>", "<<DDD>>", "<<MM>>", "<<MMM>>", "<<YY>>", "<<YYYY>>", "<<HHmmss>>", "<<hhmmsstt>>", "<<HH>>", "<<hh>>", "<<mm>>", "<<ss>>", "<<tt>>"}

    Friend WithEvents cmbMapTo As New ComboBoxEdit
    Friend WithEvents lstFields As New ListBoxControl
    Friend WithEvents txtFormat As New TextEdit
    Friend WithEvents btnLocation As New ButtonEdit
    Friend WithEvents chkLocked As New CheckEdit
    Friend WithEvents cmdApply As New SimpleButton
    Friend WithEvents cmdRemove As New SimpleButton
    Friend WithEvents cmdClose As New SimpleButton
    Friend WithEvents lblHelp As New LabelControl

    Public Sub New(ByVal strProfID As String, ByVal AssgList As ArrayList, ByVal dtprofMap As DataTable)
        Me.strProfID = If(strProfID, "")
        Me.dtprofMap = dtprofMap
        ' Each entry is "id♠name♠required♠type" (frmAddProfile.btnprofmap_Click).
        For Each item As Object In AssgList
            Dim parts() As String = item.ToString.Split("♠"c)
            If parts.Length < 2 OrElse dicNames.ContainsKey(parts(0)) Then Continue For
            dicNames.Add(parts(0), parts(1))
            If parts.Length > 3 AndAlso parts(3).Equals("Date", StringComparison.OrdinalIgnoreCase) Then lstDates.Add(parts(0))
        Next
        Text = "Index mapping"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(560, 330)
        Dim lbl As New LabelControl With {.Text = "Map to:"}
        lbl.SetBounds(10, 13, 80, 16)
        cmbMapTo.SetBounds(95, 10, 455, 20)
        cmbMapTo.Properties.Items.AddRange(New Object() {"File name", "Description", "Notes", "Base location", "Dynamic location"})
        cmbMapTo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        lstFields.SetBounds(10, 40, 200, 240)
        lblHelp.Text = "Double-click an index or a token to add it."
        lblHelp.SetBounds(220, 40, 330, 16)
        txtFormat.SetBounds(220, 62, 330, 20)
        btnLocation.SetBounds(220, 62, 330, 20)
        btnLocation.Properties.ReadOnly = True
        chkLocked.Text = "Users cannot change the mapped value"
        chkLocked.SetBounds(218, 90, 330, 19)
        cmdApply.Text = "Apply"
        cmdApply.SetBounds(220, 120, 80, 23)
        cmdRemove.Text = "Remove"
        cmdRemove.SetBounds(306, 120, 80, 23)
        cmdClose.Text = "Close"
        cmdClose.SetBounds(470, 295, 80, 23)
        cmdClose.DialogResult = DialogResult.OK
        Controls.AddRange(New Control() {lbl, cmbMapTo, lstFields, lblHelp, txtFormat, btnLocation, chkLocked, cmdApply, cmdRemove, cmdClose})
        AcceptButton = cmdClose
        cmbMapTo.SelectedIndex = 0
    End Sub

    Private ReadOnly Property strTarget As String
        Get
            Return strTargets(Math.Max(cmbMapTo.SelectedIndex, 0))
        End Get
    End Property

    Private Function MapRow() As DataRow
        Dim rows() As DataRow = dtprofMap.Select("MAPPEDTO='" & strTarget & "'")
        Return If(rows.Length > 0, rows(0), Nothing)
    End Function

    ''' <summary>A format with property ids shown as [names].</summary>
    Private Function ToNames(ByVal strFormat As String) As String
        ' Longer ids first, so PR00012 is not taken for PR0001 followed by "2".
        For Each id As String In dicNames.Keys.OrderByDescending(Function(k) k.Length)
            For Each part As String In {": DD", ": MMM", ": MM", ": YYYY", ": Date"}
                strFormat = strFormat.Replace(id & part, "[" & dicNames(id) & part & "]")
            Next
            strFormat = strFormat.Replace(id, "[" & dicNames(id) & "]")
        Next
        Return strFormat
    End Function

    ''' <summary>A format with [names] (and [name: DD] parts of dates) turned back into property ids.</summary>
    Private Function ToIds(ByVal strText As String) As String
        For Each pair As KeyValuePair(Of String, String) In dicNames.OrderByDescending(Function(p) p.Value.Length)
            For Each part As String In {": DD", ": MMM", ": MM", ": YYYY", ": Date"}
                strText = strText.Replace("[" & pair.Value & part & "]", pair.Key & part)
            Next
            strText = strText.Replace("[" & pair.Value & "]", pair.Key)
        Next
        Return strText
    End Function

    Private Sub cmbMapTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMapTo.SelectedIndexChanged
        Dim blnBase As Boolean = strTarget = "BASLOC"
        txtFormat.Visible = Not blnBase
        btnLocation.Visible = blnBase
        lstFields.Enabled = Not blnBase
        lstFields.Items.Clear()
        For Each pair As KeyValuePair(Of String, String) In dicNames
            lstFields.Items.Add("[" & pair.Value & "]")
            If lstDates.Contains(pair.Key) Then
                For Each part As String In {": DD", ": MMM", ": MM", ": YYYY"}
                    lstFields.Items.Add("[" & pair.Value & part & "]")
                Next
            End If
        Next
        If strTarget = "DYNLOC" Then lstFields.Items.Add("\")
        lstFields.Items.AddRange(strTokens)
        Dim row As DataRow = MapRow()
        txtFormat.Text = ""
        btnLocation.Text = ""
        btnLocation.Tag = Nothing
        chkLocked.Checked = False
        If row IsNot Nothing Then
            If blnBase Then
                btnLocation.Text = row("FORMATNAME").ToString
                btnLocation.Tag = row("FORMAT").ToString
            Else
                txtFormat.Text = If(row("FORMATNAME").ToString <> "", row("FORMATNAME").ToString, ToNames(row("FORMAT").ToString))
            End If
            chkLocked.Checked = Not IsDBNull(row("LOCKED")) AndAlso CBool(row("LOCKED"))
        End If
        cmdRemove.Enabled = row IsNot Nothing
    End Sub

    Private Sub lstFields_DoubleClick(sender As Object, e As EventArgs) Handles lstFields.DoubleClick
        If lstFields.SelectedItem Is Nothing Then Return
        Dim intAt As Integer = txtFormat.SelectionStart
        txtFormat.Text = txtFormat.Text.Insert(intAt, lstFields.SelectedItem.ToString)
        txtFormat.SelectionStart = intAt + lstFields.SelectedItem.ToString.Length
    End Sub

    ''' <summary>Chooses the folder documents of the profile are filed under.</summary>
    Private Sub btnLocation_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnLocation.ButtonClick
        Try
            Dim dlg As New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.*", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If dlg.ShowDialog(Me) = DialogResult.OK AndAlso dlg.arrIDPath.Count > 0 Then
                btnLocation.Tag = dlg.arrIDPath(0).ToString.TrimEnd("\"c)
                btnLocation.Text = dlg.arrNamePath(0).ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keeps the edited mapping in the table (adds its row when the profile had none).</summary>
    Private Sub cmdApply_Click(sender As Object, e As EventArgs) Handles cmdApply.Click
        Dim strFormat, strFormatName As String
        If strTarget = "BASLOC" Then
            strFormat = If(btnLocation.Tag, "").ToString
            strFormatName = btnLocation.Text
        Else
            strFormatName = txtFormat.Text.Trim
            strFormat = ToIds(strFormatName)
        End If
        If strFormat = "" Then
            XtraMessageBox.Show("Choose what the mapping is made of.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim row As DataRow = MapRow()
        If row Is Nothing Then
            Dim intNew As Integer = -1
            For Each r As DataRow In dtprofMap.Rows
                Dim intId As Integer
                If Integer.TryParse(r("MAPID").ToString, intId) AndAlso intId <= intNew Then intNew = intId - 1
            Next
            row = dtprofMap.NewRow
            row("MAPID") = intNew.ToString
            row("PROFILEID") = strProfID
            row("MAPPEDTO") = strTarget
            dtprofMap.Rows.Add(row)
        End If
        row("FORMAT") = strFormat
        row("FORMATNAME") = strFormatName
        row("LOCKED") = If(dtprofMap.Columns("LOCKED").DataType Is GetType(Boolean), CObj(chkLocked.Checked), CObj(If(chkLocked.Checked, 1, 0)))
        cmdRemove.Enabled = True
    End Sub

    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Dim row As DataRow = MapRow()
        If row Is Nothing Then Return
        dtprofMap.Rows.Remove(row)
        cmbMapTo_SelectedIndexChanged(cmbMapTo, EventArgs.Empty)
    End Sub

End Class
