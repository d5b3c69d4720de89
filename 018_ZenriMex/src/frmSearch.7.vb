' Turns the rows of the gvProfPropSearch grid into a SQL WHERE clause over self-joined FileProfile
' rows, then runs it through objDB.cmdDataset to get distinct FileID values. AdvanceSearch drives
' the work, giving each qualifying grid row its own table alias starting at A. It builds each
' condition from the row's cells, passing text through SqlText and operators through SqlComparison
' and SqlConjunction, so only the listed operators reach the SQL. finddatatype is a separate
' helper that classifies a string as Numeric, Date or Text. Errors reaching an outer Catch are
' logged with WriteLog and shown only when show_error is True.
Imports DevExpress.XtraExport.Helpers
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Dialogs.Core.Native
Imports System.Data.SqlClient
Imports MelranexBL
Imports DVCommon
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.Utils.Serializing.Helpers
Imports DevExpress.Pdf.Native
Imports System.DirectoryServices.ActiveDirectory

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Does nothing while blnSearchThread is True. i holds the character code of the current alias
    ''' letter (65 is A) and j counts aliases starting at 1. strcon accumulates the WHERE conditions
    ''' and tbl the FROM clause.
    ''' </summary>
    Private Sub AdvanceSearch()
        Try
            Dim j As Integer
            Dim i As Integer
            Dim tbl As String
            Dim strcon As String
            Dim ds As DataSet
            j = 1
            i = 65
            If blnSearchThread Then Exit Sub
            ' Rows with an empty PROFILENAME or PROPERTYNAME are skipped without using up an alias
            ' letter.
            For z As Integer = 0 To gvProfPropSearch.RowCount - 1
                If gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME")).ToString <> "" Then
                    If gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME")) <> "" Then
                        ' An IS row matches the stored text exactly. Any other CRITERIA is treated
                        ' as a comparison operator on the stored value cast to FLOAT or DATE.
                        If gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CRITERIA")).ToString = "IS" And gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE")) <> "" Then
                            Dim ProfileName As String = gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME")).ToString
                            ' The first condition gets no leading conjunction and later ones are
                            ' prefixed with their row's CONDITION, so the first contributing row's
                            ' CONDITION is never used.
                            If strcon Is Nothing Then
                                ' Each condition ties one alias to a property ID, value and
                                ' profile ID, e.g. (A.PROPERTYID ='x' AND A.PROPERTYVALUE = 'y'
                                ' AND A.PROFILEID = 'p').
                                strcon = " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & ".PROPERTYVALUE = '" & Replace(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE")), "'", "''") & "'" & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(ProfileName) & "')"
                            Else
                                strcon = strcon & " " & SqlConjunction(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CONDITION"))) & " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & ".PROPERTYVALUE = '" & Replace(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE")), "'", "''") & "'" & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(ProfileName) & "')"
                            End If
                        Else
                            If gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME")) <> "" Then
                                If gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE")) <> "" Then
                                    ' Values that IsDate accepts are compared as dates and all
                                    ' others go through CDbl. A value that is neither a date nor a
                                    ' number throws, and the search ends in the Catch block
                                    ' without running a query.
                                    If Not IsDate(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE"))) Then
                                        If strcon Is Nothing Then
                                            ' The number is written with the invariant culture so
                                            ' its decimal separator is a dot, e.g. 2,5 under a
                                            ' comma culture becomes 2.5. Stored blank values are
                                            ' excluded by the <>'' test.
                                            strcon = " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & _
                                            ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(i) & ".PROPERTYVALUE AS FLOAT) " & _
                                             SqlComparison(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CRITERIA"))) & " " & CDbl(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE"))).ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME"))) & "')"
                                        Else
                                            strcon = strcon & " " & SqlConjunction(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CONDITION"))) & " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(i) & ".PROPERTYVALUE AS FLOAT) " & SqlComparison(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CRITERIA"))) & " " & CDbl(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE"))).ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME"))) & "')"
                                        End If
                                    Else
                                        If strcon Is Nothing Then
                                            ' CDate parses with the current culture and the value
                                            ' is then written as yyyy-MM-dd, so the SQL literal
                                            ' does not depend on the client's date format.
                                            strcon = " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & ".PROPERTYVALUE <>'' AND " & " CAST(" & Chr(i) & ".PROPERTYVALUE AS DATE) " & SqlComparison(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CRITERIA"))) & " '" & CDate(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE"))).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & "'" & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME"))) & "')"

                                        Else
                                            strcon = strcon & " " & SqlConjunction(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CONDITION"))) & " (" & Chr(i) & ".PROPERTYID ='" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYNAME"))) & "' AND " & Chr(i) & ".PROPERTYVALUE <> '' AND " & " CAST(" & Chr(i) & ".PROPERTYVALUE AS DATE) " & SqlComparison(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("CRITERIA"))) & " '" & CDate(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROPERTYVALUE"))).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & "'" & " AND " & Chr(i) & ".PROFILEID = '" & SqlText(gvProfPropSearch.GetRowCellValue(z, gvProfPropSearch.Columns("PROFILENAME"))) & "')"
                                        End If
                                    End If

                                End If

                            End If
                        End If
                        ' The alias advances for every row with profile and property names, even
                        ' one that added no condition because its PROPERTYVALUE is empty, so later
                        ' conditions can skip a letter.
                        i = i + 1
                        j = j + 1
                    End If
                End If
            Next
            ' Chains FileProfile aliases on Fileid from A upward. j ends one above the number of
            ' rows that advanced the alias, so two such rows give j = 3 and "Fileprofile A join
            ' Fileprofile B on A.Fileid = B.Fileid join Fileprofile C on B.Fileid = C.Fileid".
            i = 65
            If j >= 1 Then
                For k As Short = 1 To j
                    If tbl Is Nothing Then
                        If k = 1 Then
                            tbl = " Fileprofile " & Chr(i)
                        End If
                    Else
                        tbl = tbl & " join " & "Fileprofile " & Chr(i) & " on " & Chr(i - 1) & ".Fileid = " & Chr(i) & ".Fileid"
                    End If
                    i = i + 1
                Next
            End If
            ds = New DataSet
            ' With no conditions, every distinct FileID in FileProfile is returned.
            If strcon Is Nothing Then
                ds = objDB.cmdDataset("Select distinct(FileID) from FileProfile")
            Else
                ' Every alias is joined on Fileid, so A.FileID equals the FileID of any other
                ' alias in a result row.
                ds = objDB.cmdDataset("select distinct(A.FileID) from " & tbl & " where " & strcon)
            End If


            Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal, e.g. it's becomes
    ''' it''s. Convert.ToString turns Nothing or DBNull into an empty string.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts only the seven listed operators after trimming, so " &gt;= " returns "&gt;=".
    ''' Anything else throws ArgumentException, which AdvanceSearch catches and logs.
    ''' </summary>
    Private Shared Function SqlComparison(ByVal value As Object) As String
        Dim op As String = Convert.ToString(value).Trim()
        Select Case op
            Case "=", "<>", "!=", "<", ">", "<=", ">="
                Return op
        End Select
        Throw New ArgumentException("Unsupported comparison operator: " & op)
    End Function

    ''' <summary>
    ''' Matching ignores case and surrounding spaces, so " or " returns OR. Any other value throws
    ''' ArgumentException.
    ''' </summary>
    Private Shared Function SqlConjunction(ByVal value As Object) As String
        Dim op As String = Convert.ToString(value).Trim().ToUpperInvariant()
        Select Case op
            Case "AND", "OR"
                Return op
        End Select
        Throw New ArgumentException("Unsupported condition: " & op)
    End Function

    ''' <summary>
    ''' Returns Numeric for anything IsNumeric accepts, Date for a three-part slash string forming a
    ''' valid month/day/year, and Text otherwise.
    ''' </summary>
    Private Function finddatatype(ByVal strval As String) As String

        Try
            If IsNumeric(strval) Then
                Return "Numeric"
            End If

            If strval.Contains("/") And strval.Split("/").Count = 3 Then
                Dim arr() As String = strval.Split("/")
                Try
                    ' Parts are read as month, day, year, so 12/31/2020 gives Date. 31/12/2020 or
                    ' a non-numeric part throws here and the result is Text.
                    Dim date1 As New DateTime(arr(2), arr(0), arr(1))
                    Return "Date"
                Catch ex As Exception
                    Return "Text"
                End Try
            End If
            Return "Text"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
End Class
