' Event handlers for the search form. Toggling any search-scope checkbox or changing either date
' picker re-runs enable_disable_cmdsearch. Clearing a date picker also resets the date radio
' groups. Changes to the criteria editor on the property grid either validate the focused row's
' value or blank it. Adding a recent search text hands the MRU control to objMain. Every handler
' catches exceptions, writes them to the log, and shows them in a message box only when show_error
' is set, so no exception leaves the handler.
Imports MelranexBL
Imports DVCommon
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cbkInsideFile_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbkInsideFile.CheckedChanged
        Try
            ' The four scope checkboxes share this one routine, so ticking or unticking any of
            ' them re-evaluates the search command the same way.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbkFileName_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbkFileName.CheckedChanged
        Try
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbkDescription_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbkDescription.CheckedChanged
        Try
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ChkAnnotation_CheckedChanged(sender As Object, e As System.EventArgs) Handles ChkAnnotation.CheckedChanged
        Try
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

	Private Sub repCriteria_EditValueChanged(sender As Object, e As EventArgs) Handles repCriteria.EditValueChanged
		Try
			' The value is read from the grid's focused row, so the check applies to whichever row
			' the criteria editor belongs to. It is skipped for an empty value or for the
			' localized "any" placeholder.
			Dim propval As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE")
			If ((propval <> My.Resources.Search_Any) And (propval <> "")) Then
				validate_propval(propval)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub dtpFrom_EditValueChanged(sender As Object, e As EventArgs) Handles dtpFrom.EditValueChanged
		Try
			enable_disable_cmdsearch()
			' When the picker is cleared, rdoDate is deselected (-1) and rdoDays is set to its
			' second option (index 1). The same reset happens in dtpThrough's handler.
			If dtpFrom.EditValue Is Nothing Then
				rdoDate.SelectedIndex = -1
				rdoDays.SelectedIndex = 1
			End If
		Catch ex As Exception
			DVCommon.WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub dtpThrough_EditValueChanged(sender As Object, e As EventArgs) Handles dtpThrough.EditValueChanged
		Try
			enable_disable_cmdsearch()
			If dtpThrough.EditValue Is Nothing Then
				rdoDate.SelectedIndex = -1
				rdoDays.SelectedIndex = 1
			End If
		Catch ex As Exception
			DVCommon.WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' Returns the date of DayToGet in the Monday-to-Sunday week of StartingDate, shifted by
	''' iWeekInterval weeks (-1, 0 or 1). The parameter hides the field of the same name. Example:
	''' StartingDate a Wednesday (2), DayToGet Monday (0): the offset is -2, so 0 gives the Monday
	''' two days earlier, -1 gives 9 days earlier, and 1 gives 5 days later.
	''' </summary>
	Private Function GetPreviousWeekDayDate(ByVal iWeekInterval As Int32, ByVal StartingDate As Date, ByVal DayToGet As DayOfWeek) As Date
		Dim date1 As Date
		' Any interval other than -1, 0 or 1 matches no case, so the Date default (1 January 0001)
		' is returned.
		Select Case iWeekInterval

			Case -1
				' (day + 6) Mod 7 renumbers days with Monday as 0 and Sunday as 6. For example, a
				' Sunday start (0) becomes 6, so asking for Monday gives 0 - 6 = -6 days, then -7
				' more for the previous week.
				date1 = StartingDate.AddDays(-7 + ((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7))
			Case 0
				date1 = StartingDate.AddDays(((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7))
			Case 1
				date1 = StartingDate.AddDays(7 + ((CInt(DayToGet) + 6) Mod 7) - ((CInt(StartingDate.DayOfWeek) + 6) Mod 7))
		End Select
		Return date1
	End Function

	Private Sub mruSearchText_AddingMRUItem(sender As Object, e As AddingMRUItemEventArgs) Handles mruSearchText.AddingMRUItem
		Try
			' The whole MRU control is passed on, so whatever it holds when the item is being
			' added is what gets stored.
			objMain.Update_DtFileSearch(mruSearchText)
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub repCriteria_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles repCriteria.EditValueChanging
		Try
			Dim propval As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE")
			Dim datatype As String
			' Rows whose property name is ANY carry no fixed DATATYPE, so the type is inferred
			' from the entered value by finddatatype. Upper-casing with Cl_En keeps the
			' comparisons independent of the user's culture.
			If gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYNAME").ToString.ToUpper(Cl_En) <> "ANY" Then
				datatype = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE").ToString.ToUpper(Cl_En)
			Else
				datatype = finddatatype(propval).ToUpper(Cl_En)
			End If
			Dim Criteria As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA").ToString.ToUpper(Cl_En)
			If ((propval <> My.Resources.Search_Any) And (propval <> "")) AndAlso datatype = "DATE" Then
				' This runs before the new criterion is committed, so e.OldValue is the criterion
				' being left. On a date row with a real value, leaving IS, IN or WITHIN always
				' empties PROPERTYVALUE, whatever the new criterion is.
				If e.OldValue = "IS" Or e.OldValue = "IN" Or e.OldValue = "WITHIN" Then
					gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", "")
				End If
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub
End Class
