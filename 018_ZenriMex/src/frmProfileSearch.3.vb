' Prepares the profile search grid and loads lookup values for one property. setPropGridColumns
' edits a profile property table in place, adding plus and cross icon columns, collapsing repeated
' property names and normalising date values. It then binds the table to gdProfile and sets which
' columns of gvProfile are shown, editable, sized and captioned. Filldslkpstatic reads the stored
' values of one property into dslkpstatic under a table named by that property id.
Imports DVCommon

Partial Public Class frmProfileSearch
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Rows for the same property must be next to each other, because only the previous row's
    ''' PROPERTYID is remembered. For ids A, A, B, the first A keeps its name and gets the plus
    ''' icon, the second A loses both, and B gets the plus icon. Every row gets the cross icon.
    ''' </summary>
    Private Sub setPropGridColumns(ByRef dttemp As DataTable)

        ''1.	Property Value DropDown - in Live Property (Both the Live Options Inherited & locked) field. e.g. Is the Invoice Approved ?? with Yes/No value
        ''2.	Plus Sign and Minus sign around the property value dropdown sign offs the Add & remove Live property Values 
        ''3.	There maybe multiple occurrences of Live property in Set fields. If multiple occurrences of same property is available then do not show the Plus icon for subsequent occurrence

        Dim dr As DataRow
        Dim strPrevPropId As String

        Try
            ' An empty string marks that no row has been seen yet, so the first row always takes
            ' the Else branch below.
            strPrevPropId = ""

            ' The icon columns are added only when missing, so calling again on the same table
            ' does not fail on duplicate column names.
            If Not dttemp.Columns.Contains("ADD") Then
                dttemp.Columns.Add("ADD", Type.GetType("System.Object"))
            End If
            If Not dttemp.Columns.Contains("MINUS") Then
                dttemp.Columns.Add("MINUS", Type.GetType("System.Object"))
            End If

            For Each dr In dttemp.Rows
                If strPrevPropId <> "" Then
                    If dr("PROPERTYID") = strPrevPropId Then
                        'Remove PropertyName & add Button.
                        dr("PROPERTYNAME") = DBNull.Value
                        dr("ADD") = DBNull.Value
                    Else
                        strPrevPropId = dr("PROPERTYID")
                        dr("ADD") = My.Resources.plusgreen
                    End If
                Else
                    strPrevPropId = dr("PROPERTYID")
                    dr("ADD") = My.Resources.plusgreen
                End If
                dr("MINUS") = My.Resources.icon_cross

                ' Date values are reformatted only when blnIsLive_Profile is False, keeping the
                ' date part of the result of formatdate and dropping any time.
                If dr("DATATYPE").ToString.ToUpper(Cl_En) = "DATE" And blnIsLive_Profile = False Then
                    ' Empty values are left as they are rather than passed to formatdate.
                    If Not (dr("PROPERTYVALUE").ToString Is Nothing Or dr("PROPERTYVALUE").ToString = "") Then
                        ' to handle the format of date
                        dr("PROPERTYVALUE") = formatdate(dr("PROPERTYVALUE").ToString).Date
                    End If
                End If
            Next

            ' Binding creates the grid columns from the table's columns, so the column settings
            ' below must come after this line.
            gdProfile.DataSource = dttemp
            ' Each optional column is looked up before it is hidden, so a table without that
            ' column is skipped instead of raising an error.
            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILEDESC")) = True Then
                gvProfile.Columns("PROFILEDESC").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROPERTYDESC")) = True Then
                gvProfile.Columns("PROPERTYDESC").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILENAME")) = True Then
                gvProfile.Columns("PROFILENAME").Visible = False
            End If


            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILEID")) = True Then
                gvProfile.Columns("PROFILEID").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("FOLDERFILEID")) = True Then
                gvProfile.Columns("FOLDERFILEID").Visible = False
            End If
            If gvProfile.Columns.Contains(gvProfile.Columns("MASKID")) = True Then
                gvProfile.Columns("MASKID").Visible = False
            End If
            If gvProfile.Columns.Contains(gvProfile.Columns("MASKNAME")) = True Then
                gvProfile.Columns("MASKNAME").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("MASKTYPE")) = True Then
                gvProfile.Columns("MASKTYPE").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("EDITMASK")) = True Then
                gvProfile.Columns("EDITMASK").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("SAMPLE")) = True Then
                gvProfile.Columns("SAMPLE").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROPERTYFLAG")) = True Then
                gvProfile.Columns("PROPERTYFLAG").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("DYNAMIC_TAGS")) = True Then
                gvProfile.Columns("DYNAMIC_TAGS").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("INHERITED")) = True Then
                gvProfile.Columns("INHERITED").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("LOCKED")) = True Then
                gvProfile.Columns("LOCKED").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("ISLIVE")) = True Then
                gvProfile.Columns("ISLIVE").Visible = False
            End If

            ' The same button editor serves both icon columns, and NullText shows a blank cell
            ' where ADD was cleared for a repeated property.
            repbtn_Add_minus.NullText = " "
            repbtn_Add_minus.ShowMenu = False

            gvProfile.Columns("ADD").ColumnEdit = repbtn_Add_minus
            gvProfile.Columns("MINUS").ColumnEdit = repbtn_Add_minus

            If gvProfile.Columns.Contains(gvProfile.Columns("ADD")) = False Then
                Dim dc As DataColumn
                dc = New DataColumn("ADD", Type.GetType("System.Object"))
                dttemp.Columns.Add(dc)
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("MINUS")) = False Then
                Dim dc As DataColumn
                dc = New DataColumn("MINUS", Type.GetType("System.Object"))
                dttemp.Columns.Add(dc)
            End If

            ' These columns are hidden without a check, so a table lacking any of them raises an
            ' error that the Catch block handles.
            gvProfile.Columns("DATATYPE").Visible = False
            gvProfile.Columns("PROPERTYID").Visible = False
            gvProfile.Columns("CRITERIA").Visible = False
            gvProfile.Columns("PROPERTYVALUE1").Visible = False
            gvProfile.Columns("CONDITION").Visible = False

            ' The index name is read-only and cannot take focus, so editing only ever happens in
            ' the value column.
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False

            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowEdit = True
            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowFocus = True

            gvProfile.Columns("PROPERTYNAME").Width = 50
            gvProfile.Columns("PROPERTYVALUE").Width = 160

            gvProfile.Columns("ADD").Width = 8
            gvProfile.Columns("MINUS").Width = 10

            gvProfile.Columns("PROPERTYNAME").Caption = "Index"
            gvProfile.Columns("PROPERTYVALUE").Caption = "Value"

            ' Index comes before Value in the visible column order.
            gvProfile.Columns("PROPERTYNAME").VisibleIndex = 1
            gvProfile.Columns("PROPERTYVALUE").VisibleIndex = 2
            gdProfile.Refresh()

        Catch ex As Exception
            ' Any failure is written to the log and shown to the user only when show_error is
            ' True, leaving the grid set up only as far as it got.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Each call fills or refreshes the table named after strpropid, so several properties can keep
    ''' their own value lists side by side in dslkpstatic.
    ''' </summary>
    Private Sub Filldslkpstatic(ByVal strpropid As String)

        Dim strQuery As String

        ' The property value is selected twice under the aliases P2 and P1, sorted by value.
        ' Single quotes in the id are doubled to keep the SQL literal intact, so O'Brien becomes
        ' O''Brien.
        strQuery = "SELECT PID, PROPERTYVALUE P2,PROPERTYVALUE P1  FROM PROPERTYVALUE WHERE PROPERTYID ='" & Replace(strpropid, "'", "''") & "' " & _
                      "ORDER BY PROPERTYVALUE"

        objDB.cmdDataset(strQuery, dslkpstatic, strpropid)

        ' The Edit column is added only once, even when the same property is loaded again.
        If Not dslkpstatic.Tables(strpropid).Columns.Contains("Edit") Then
            dslkpstatic.Tables(strpropid).Columns.Add("Edit")
        End If
        ' Marking the loaded rows unchanged makes them the starting point, so any later change
        ' tracking sees only edits made after loading.
        dslkpstatic.Tables(strpropid).AcceptChanges()
    End Sub

End Class
