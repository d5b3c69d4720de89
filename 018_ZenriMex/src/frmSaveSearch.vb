Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Names and stores the search of the current search tab (its row of dsSaveSearch and its index
''' conditions) as a saved search: a new one, or the one being edited (strSaveSearchNo).
''' </summary>
Public Class frmSaveSearch
    Dim blnDefault As Boolean
    Dim blnEdit As Boolean

    ''' <summary>
    ''' blnDefault stores it as the user's default search options (SSNO = the user's ID);
    ''' blnEdit saves over the saved search strSaveSearchNo.
    ''' </summary>
    Public Sub New(ByVal blnDefault As Boolean, ByVal blnEdit As Boolean)
        InitializeComponent()
        Me.blnDefault = blnDefault
        Me.blnEdit = blnEdit
        rdgSecurity.SelectedIndex = 1
    End Sub

    Private Sub frmSaveSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If tbxSavesearch.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                tbxSavesearch.Focus()
                Exit Sub
            End If
            If tbxSavesearch.Text.Trim.Length > 250 Then
                XtraMessageBox.Show(Message("A308"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' A second saved search of the same name is refused.
            Dim existing As Object = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM SAVESEARCH WHERE UPPER(SSNAME) = '" & Replace(tbxSavesearch.Text.Trim.ToUpper(Cl_En), "'", "''") & "' AND SSNO <> '" & Replace(If(blnEdit, strSaveSearchNo, ""), "'", "''") & "'", False)
            If CInt(existing) > 0 Then
                XtraMessageBox.Show(Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If SaveSearch(tbxSavesearch.Text.Trim) Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the search of the current search tab under the name: the SAVESEARCH row and its
    ''' SAVESEARCHPROFILE conditions. strSaveSearchNo is the saved search's number afterwards.
    ''' </summary>
    Public Function SaveSearch(ByVal strName As String) As Boolean
        Try
            Dim strTab As String = objMain.tcmain.SelectedTabPage.Name
            Dim rows() As DataRow = dsSaveSearch.Tables("SAVESEARCH").Select("SEARCHTAB = '" & strTab.Replace("'", "''") & "'")
            If rows.Length = 0 Then Return False
            Dim src As DataRow = rows(rows.Length - 1)
            Dim strNo As String
            If blnDefault Then
                strNo = strUserId
            ElseIf blnEdit AndAlso strSaveSearchNo <> "" Then
                strNo = strSaveSearchNo
            Else
                Dim last As Object = objDB.cmdExecuteScalar("SELECT MAX(SSNO) FROM SAVESEARCH WHERE SSNO LIKE 'SS%'", False)
                Dim n As Integer = 0
                If last IsNot Nothing AndAlso Not IsDBNull(last) AndAlso CStr(last) <> "-1" Then n = CInt(CStr(last).Substring(2))
                n += 1
                ' SS0001 and SS0005 are kept for the program's own searches (run at once, never deleted).
                If n = 1 OrElse n = 5 Then n += 1
                strNo = "SS" & n.ToString("0000")
            End If
            Dim cols As String() = {"CONDFLG", "SFNAME", "SDESC", "SCONT", "SVERSION", "SNOTE", "SPATH", "CHECKEDBY", "FROM_DT", "THROUGH_DT",
                                    "FILEMODE", "DAYS", "SIZEMODE", "FSIZE", "OWNERID", "SPROFILE", "VERSION", "SEARCHTEXT", "FLAGNAME",
                                    "SFOLDERFILE", "TYPEOFSEARCH", "SRCH_IN_CURNT_FOLDER", "ARCHIVED", "PS_CRDTCRITERIA", "PS_CRDTVALUE",
                                    "PS_MDDTCRITERIA", "PS_MDDTVALUE", "PS_TEXTINFILE", "PS_DOCID"}
            Dim arrParam As New ArrayList From {"SSNO", "SSNAME", "SOWNER", "SECURITY", "SHOWCRITERIA"}
            Dim arrValue As New ArrayList From {strNo, strName, strUserId, If(rdgSecurity.SelectedIndex = 0, "0", "1"), If(chkShowCriteria.Checked, "Y", "N")}
            For Each c As String In cols
                arrParam.Add(c)
                Dim v As Object = If(src.Table.Columns.Contains(c), src(c), DBNull.Value)
                If c = "SRCH_IN_CURNT_FOLDER" OrElse c = "ARCHIVED" Then
                    v = If(IsDBNull(v), 0, If(CStr(v) = "1" OrElse String.Equals(CStr(v), "True", StringComparison.OrdinalIgnoreCase), 1, 0))
                ElseIf (c = "FROM_DT" OrElse c = "THROUGH_DT") AndAlso Not IsDBNull(v) Then
                    v = CDate(v)
                End If
                arrValue.Add(v)
            Next
            objDB.BeginTran()
            Try
                objDB.cmdExecuteNonQuery("DELETE FROM SAVESEARCH WHERE SSNO = @SSNO", New ArrayList From {"SSNO"}, New ArrayList From {strNo}, Nothing, Nothing)
                objDB.cmdExecuteNonQuery("DELETE FROM SAVESEARCHPROFILE WHERE SSNO = @SSNO", New ArrayList From {"SSNO"}, New ArrayList From {strNo}, Nothing, Nothing)
                objDB.cmdExecuteNonQuery("INSERT INTO SAVESEARCH (" & String.Join(",", arrParam.ToArray) & ") VALUES (@" & String.Join(",@", arrParam.ToArray) & ")", arrParam, arrValue, Nothing, Nothing)
                Dim order As Integer = 0
                For Each p As DataRow In dsSaveSearch.Tables("SSPROFILE").Select("SEARCHTAB = '" & strTab.Replace("'", "''") & "'")
                    order += 1
                    objDB.cmdExecuteNonQuery("INSERT INTO SAVESEARCHPROFILE (SSNO, ORDERID, CONDITION, PROFILEID, PROPERTYID, PROPERTYVALUE, CRITERIA, WITHABOVE) VALUES (@SSNO, @ORDERID, @CONDITION, @PROFILEID, @PROPERTYID, @PROPERTYVALUE, @CRITERIA, @WITHABOVE)",
                        New ArrayList From {"SSNO", "ORDERID", "CONDITION", "PROFILEID", "PROPERTYID", "PROPERTYVALUE", "CRITERIA", "WITHABOVE"},
                        New ArrayList From {strNo, order, p("CONDITION"), p("PROFILEID"), p("PROPERTYID"), p("PROPERTYVALUE"), p("CRITERIA"), p("WITHABOVE")}, Nothing, Nothing)
                Next
                objDB.CommitTran()
            Catch
                objDB.RollbackTran()
                Throw
            End Try
            If Not blnDefault Then strSaveSearchNo = strNo
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

End Class
