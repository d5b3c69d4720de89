' Turns a user's search text into a SQL Server full-text CONTAINS predicate on F.DOCUMENT, and
' turns a named relative period such as TODAY or LAST3MONTHS into start and end timestamp strings.
' The two functions share no state with each other. setContentSearchQuery returns the predicate
' text, or STRERR or Nothing when the input cannot be turned into one. setdatestringvalue always
' returns Nothing and hands back its range only through its two ByRef arguments.
#Region "Imports"
Imports System.Data.SqlClient
Imports MelraNexApp.MelraNexApp
Imports DVCommon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils.Menu
Imports System.Linq
Imports System.Data.Common
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraRichEdit
Imports System.Drawing

#End Region
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Picks one form of predicate by testing the trimmed term against an ordered chain of
    ''' patterns, and the first match wins. Every branch doubles single quotes so the term cannot
    ''' end the SQL string literal early. Callers must handle both STRERR (a malformed W/ proximity
    ''' term) and Nothing (an exception was logged).
    ''' </summary>
    Private Function setContentSearchQuery(ByVal strterm As String) As String
        Try
            strterm = strterm.Trim()
            Dim strcont As String = ""
            ' Default NEAR distance, used when a W/ term carries no number of its own.
            Dim proximity As Integer = 3
            ' A fully quoted phrase without a wildcard goes through unchanged, for example "red
            ' car" becomes CONTAINS (F.DOCUMENT, '"red car"'). Because this test comes first,
            ' quoted text with spaces never reaches the NEAR branch further down.
            If strterm.StartsWith("""") And strterm.EndsWith("""") And strterm.Contains("*") = False Then 'full text search only
                strcont = "(CONTAINS (F.DOCUMENT, '" & strterm.Replace("'", "''") & "'))"
            ElseIf (strterm.EndsWith("*")) And (Not (strterm.StartsWith("""") And strterm.EndsWith(""""))) Then
                ' An unquoted term ending in * is wrapped in double quotes, because CONTAINS
                ' treats a term as a prefix search only when it is quoted: contract* becomes
                ' '"contract*"'.
                strcont = "(CONTAINS (F.DOCUMENT, '""" & strterm.Replace("'", "''") & """'))"
            ElseIf strterm.Contains("*") And strterm.StartsWith("""") And strterm.EndsWith("""") Then
                ' A quoted phrase that contains a wildcard is passed through as is, since it
                ' already has its quotes.
                strcont = "(CONTAINS (F.DOCUMENT, '" & strterm.Replace("'", "''") & "'))"
            ElseIf strterm.ToUpperInvariant.Contains("W/") Then
                ' Builds a NEAR list from the space-separated words, and a W/n token sets the
                ' distance instead of adding a word. For example, tax w/5 return gives (CONTAINS
                ' (F.DOCUMENT, 'NEAR((tax,return),5)')). This branch is tested before the
                ' AND/OR/NOT branch, so a term holding both is read as proximity.
                Dim termlist As String() = strterm.Split(" "c)
                Dim strlist As String = ""
                Dim nearterm As String = ""
                For Each strm As String In termlist
                    If strlist = "" Then
                        ' A bare W/ as the first token has no word before it to measure from, so
                        ' the term is rejected. A first token like w/5 fails this exact comparison
                        ' and becomes the first NEAR word.
                        If strm.Trim.ToUpperInvariant = "W/" Then
                            Return STRERR
                        Else
                            strlist = "(CONTAINS (F.DOCUMENT, 'NEAR((" & strm.Trim().Replace("'", "''")
                        End If
                    Else
                        ' Consecutive spaces produce empty tokens, and these are skipped.
                        If strm.Trim = "" Then
                            Continue For
                        End If
                        If strm.Trim.ToUpperInvariant.StartsWith("W/") Then
                            Try
                                ' Whatever follows W/ must convert to an integer. When several W/
                                ' tokens appear, the last one wins. A token such as w/x throws, is
                                ' logged and returns STRERR.
                                proximity = CType(strm.Trim.ToUpperInvariant.Replace("W/", ""), Integer)
                                Continue For
                            Catch ex As Exception
                                WriteLog(ex.ToString)
                                If show_error Then
                                    MsgBox(ex.ToString)
                                End If
                                Return STRERR
                            End Try
                        End If
                        ' Each later word is appended after a comma inside the NEAR((...)) list
                        ' that was opened with the first word.
                        strlist &= "," & strm.Trim().Replace("'", "''")
                    End If
                Next
                ' Closes the word list and appends the distance, either the default 3 or the last
                ' W/n value.
                strcont = strlist & ")," & proximity & ")'))"
            ElseIf ((strterm.ToUpper.Contains(" OR ")) Or (strterm.ToUpper.Contains(" NOT ")) Or (strterm.ToUpper.Contains(" AND ")) Or (strterm.ToUpper.StartsWith("NOT "))) Then
                ' Splits on the first " NOT ": the text before it must match, and the text after
                ' it must not. Both halves are uppercased. For example, apple NOT pear gives
                ' (CONTAINS (F.DOCUMENT, 'APPLE'))AND NOT (CONTAINS (F.DOCUMENT, 'PEAR')).
                If strterm.ToUpper.Contains(" NOT ") Then
                    Dim notindx As Integer = strterm.ToUpper.IndexOf(" NOT ")
                    Dim strnot As String = strterm.ToUpper.Substring(notindx)
                    Dim strt As String = strterm.ToUpper.Substring(0, strterm.ToUpper.IndexOf(" NOT "))
                    strcont = " (CONTAINS (F.DOCUMENT, '" & strt.Replace("'", "''") & "'))"
                    ' strnot still begins with " NOT ". Replace removes every occurrence of "NOT "
                    ' from it before the text is trimmed.
                    strcont = strcont & "AND NOT (CONTAINS (F.DOCUMENT, '" & strnot.ToUpper.Replace("NOT ", "").Replace("'", "''").Trim & "'))"
                ElseIf strterm.ToUpper.StartsWith("NOT ") Then
                    ' A term that starts with NOT negates the whole predicate, so NOT pear gives
                    ' NOT (CONTAINS (F.DOCUMENT, 'PEAR')).
                    strcont = " NOT (CONTAINS (F.DOCUMENT, '" & strterm.ToUpper.Replace("NOT ", "").Replace("'", "''").Trim & "'))"
                Else
                    ' Terms joined only by AND or OR are handed to CONTAINS unchanged, since
                    ' CONTAINS parses those operators itself.
                    strcont = "(CONTAINS (F.DOCUMENT, '" & strterm.Replace("'", "''") & "'))"
                End If

            ElseIf strterm.ToUpper.StartsWith("MEANS:") Then
                ' The MEANS: prefix is six characters long. The rest of the term is trimmed and
                ' expanded through the thesaurus, so MEANS: car gives FORMSOF(THESAURUS,"car").
                strcont = "(CONTAINS (F.DOCUMENT, 'FORMSOF(THESAURUS,""" & strterm.Substring(6).Trim.Replace("'", "''") & """)'))"
            ElseIf strterm.Contains(" ") Then
                ' Unquoted words separated by spaces, with no operators, become a NEAR search at
                ' the fixed distance 3: big red car gives NEAR((big,red,car),3). Quotes are
                ' escaped once, after the list has been joined.
                Dim termlist As String() = strterm.Split(" "c)
                Dim strlist As String = ""
                For Each strm As String In termlist
                    If strlist = "" Then
                        If strm.Trim = "" Then
                        Else
                            strlist = strm.Trim
                        End If
                    Else
                        If strm.Trim = "" Then
                            Continue For
                        End If
                        strlist = strlist.Trim & "," & strm.Trim
                    End If
                Next
                strcont = "(CONTAINS (F.DOCUMENT, 'NEAR((" & strlist.Replace("'", "''") & "),3)'))"
            ElseIf strterm.Contains("*") Then
                ' Reached only when the * is not at the end, since a trailing * was caught
                ' earlier. The term is placed inside square brackets within an inflectional
                ' search.
                strcont = "(CONTAINS (F.DOCUMENT, 'FORMSOF(INFLECTIONAL,""" & "[" + strterm.Replace("'", "''") & "]""" & ")'))"

            Else
                ' A single plain word also matches its inflected forms, so run gives
                ' FORMSOF(INFLECTIONAL,"run").
                strcont = "(CONTAINS (F.DOCUMENT, 'FORMSOF(INFLECTIONAL,""" & strterm.Replace("'", "''") & """)'))"
            End If
            Return strcont
        Catch ex As Exception
            ' Any failure while building the predicate is logged, is shown in a message box only
            ' when show_error is set, and then falls through to return Nothing.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets stdate and enddate to yyyy-MM-ddTHH:mm:ss strings for the named period. Start is always
    ''' at 00:00:00 and end at 23:59:59, because those time parts are appended as fixed text rather
    ''' than read from the DateTime values. Case is ignored. For the month, quarter and year names,
    ''' spaces are also ignored, so "Last Month" matches. A name that matches nothing leaves both
    ''' ByRef arguments as the caller passed them. The return value is always Nothing.
    ''' </summary>
    Private Function setdatestringvalue(ByVal PS_CRDTVALUE As String, ByRef stdate As String, ByRef enddate As String) As String

        Dim PDT_STDATE As DateTime = Date.Now
        Dim PDT_ENDDATE As DateTime = Date.Now

        If (PS_CRDTVALUE.ToUpperInvariant = "TODAY") Then
            PDT_STDATE = Date.Now
            ' PadLeft gives two-digit month and day values, so month 3 is written as 03. For the
            ' single-day cases, start and end are both built from PDT_STDATE.
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString.PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_STDATE.Year.ToString & "-" & PDT_STDATE.Month.ToString.PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString.PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant = "TOMORROW" Then
            ' DateAdd moves one whole day, so month and year boundaries roll over correctly.
            PDT_STDATE = DateAdd(DateInterval.Day, 1, Date.Now())
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_STDATE.Year.ToString & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant = "YESTERDAY" Then
            PDT_STDATE = DateAdd(DateInterval.Day, -1, Date.Now)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_STDATE.Year.ToString & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant = "THISWEEK" Then
            ' Whatever day GetPreviousWeekDayDate returns for offset 0 and Monday becomes the
            ' first day of the range. LASTWEEK and NEXTWEEK pass -1 and 1 instead. The week names
            ' are not stripped of spaces before they are compared.
            PDT_STDATE = CType(GetPreviousWeekDayDate(0, Now(), DayOfWeek.Monday), Date)
            ' Adding six days to the start gives a seven-day span, ending at 23:59:59 on the sixth
            ' day after it.
            PDT_ENDDATE = CType(DateAdd(DateInterval.Day, 6, PDT_STDATE), Date)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant = "LASTWEEK" Then
            PDT_STDATE = CType(GetPreviousWeekDayDate(-1, Now(), DayOfWeek.Monday), Date)
            PDT_ENDDATE = CType(DateAdd(DateInterval.Day, 6, PDT_STDATE), Date)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant = "NEXTWEEK" Then
            PDT_STDATE = CType(GetPreviousWeekDayDate(1, Now(), DayOfWeek.Monday), Date)
            PDT_ENDDATE = CType(DateAdd(DateInterval.Day, 6, PDT_STDATE), Date)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "THISMONTH" Then
            PDT_STDATE = New DateTime(Now.Year, Now.Month, 1, 0, 0, 0)
            ' DaysInMonth gives the last day of the current month, for example 29 for month 2 of a
            ' leap year.
            PDT_ENDDATE = New DateTime(Now.Year, Now.Month, DateTime.DaysInMonth(Now.Year, Now.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "NEXTMONTH" Then
            ' AddMonths works on today's date, so year rollover is handled: in month 12, NEXTMONTH
            ' covers month 1 of the following year.
            Dim PDT_TEMPDATE = CType(Now(), Date).Date.AddMonths(1)
            PDT_STDATE = New DateTime(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month, DateTime.DaysInMonth(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "LASTMONTH" Then
            Dim PDT_TEMPDATE = CType(Now(), Date).Date.AddMonths(-1)
            PDT_STDATE = New DateTime(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month, 1, 0, 0, 0)

            PDT_ENDDATE = New DateTime(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month, DateTime.DaysInMonth(PDT_TEMPDATE.Year, PDT_TEMPDATE.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "NEXT3MONTHS" Then
            ' The range covers the next three whole months and excludes the current one. Run in
            ' month 11, it starts on day 1 of month 12 and ends on the last day of month 2 of the
            ' next year.
            Dim tempdate As Date = (CType(Now(), Date).Date.AddMonths(3))
            Dim tempdatest As Date = (CType(Now(), Date).Date.AddMonths(1))

            PDT_STDATE = New DateTime(tempdatest.Year, tempdatest.Month, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(tempdate.Year, tempdate.Month, DateTime.DaysInMonth(tempdate.Year, tempdate.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "LAST3MONTHS" Then
            ' The range covers the three whole months before the current one. Run in month 2, it
            ' runs from day 1 of month 11 of the previous year to the last day of month 1.
            Dim tempdate As Date = (CType(Now(), Date).Date.AddMonths(-3))
            Dim tempdatest As Date = (CType(Now(), Date).Date.AddMonths(-1))

            PDT_STDATE = New DateTime(tempdate.Year, tempdate.Month, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(tempdatest.Year, tempdatest.Month, DateTime.DaysInMonth(tempdatest.Year, tempdatest.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "NEXT6MONTHS" Then
            ' Same layout as NEXT3MONTHS, stretched to six months: it runs from day 1 of next
            ' month through the last day of the month six months ahead.
            Dim tempdate As Date = (CType(Now(), Date).Date.AddMonths(6))
            Dim tempdatest As Date = (CType(Now(), Date).Date.AddMonths(1))

            PDT_STDATE = New DateTime(tempdatest.Year, tempdatest.Month, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(tempdate.Year, tempdate.Month, DateTime.DaysInMonth(tempdate.Year, tempdate.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "LAST6MONTHS" Then
            ' Same layout as LAST3MONTHS, stretched to six months: it runs from day 1 of the month
            ' six months back through the last day of last month.
            Dim tempdate As Date = (CType(Now(), Date).Date.AddMonths(-6))
            Dim tempdatest As Date = (CType(Now(), Date).Date.AddMonths(-1))

            PDT_STDATE = New DateTime(tempdate.Year, tempdate.Month, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(tempdatest.Year, tempdatest.Month, DateTime.DaysInMonth(tempdatest.Year, tempdatest.Month), 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "THISYEAR" Then
            ' Calendar year of today, from month 1 day 1 to month 12 day 31.
            PDT_STDATE = New DateTime(Now.Year, 1, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime(Now.Year, 12, 31, 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "LASTYEAR" Then
            ' The previous calendar year. Both ends take only the Year value from the shifted
            ' date, so the current month and day have no effect.
            Dim tempdate As Date = (CType(Now(), Date).Date).AddYears(-1)
            PDT_STDATE = New DateTime(tempdate.Year, 1, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime((CType(Now(), Date).Date).AddYears(-1).Year, 12, 31, 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        ElseIf PS_CRDTVALUE.ToUpperInvariant.Replace(" ", "") = "NEXTYEAR" Then
            ' The following calendar year, built the same way as LASTYEAR with an offset of +1.
            Dim tempdate As Date = (CType(Now(), Date).Date).AddYears(1)
            PDT_STDATE = New DateTime(tempdate.Year, 1, 1, 0, 0, 0)
            PDT_ENDDATE = New DateTime((CType(Now(), Date).Date).AddYears(1).Year, 12, 31, 23, 59, 59)
            stdate = PDT_STDATE.Year.ToString() & "-" & PDT_STDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_STDATE.Day.ToString().PadLeft(2, "0") & "T00:00:00"
            enddate = PDT_ENDDATE.Year.ToString & "-" & PDT_ENDDATE.Month.ToString().PadLeft(2, "0") & "-" & PDT_ENDDATE.Day.ToString().PadLeft(2, "0") & "T23:59:59"
        End If
        ' The computed range is returned only through stdate and enddate.
        Return Nothing
    End Function


End Class
