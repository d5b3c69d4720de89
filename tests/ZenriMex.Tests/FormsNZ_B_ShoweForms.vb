Imports Xunit

' frmShoweForms from the main window's Create/Edit E-forms: the focused e-form deleted once the
' question is answered Yes; the others stay.
Public Class FormsNZ_B_ShoweForms
    <Fact>
    Public Sub ConfirmedDeleteRemovesTheFocusedForm()
        StartClient()
        Dim strGone As String = "EF" & New Random().Next(10000000, 99999999).ToString, strKept As String = "EF" & New Random().Next(10000000, 99999999).ToString
        For Each strId As String In {strGone, strKept}
            Exec("INSERT INTO EFORM_MASTER (FORMID, FORMNAME, FORMDESC, CREATEDDATE, MODIFIEDDATE, VERSIONNO, PUBLISHMODE) VALUES (@ID, @ID, 'Leave request', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 1, 0)", "ID", strId)
        Next
        Answers.Enqueue(Windows.Forms.DialogResult.Yes)
        OnDialog("frmShoweForms") = Later(Sub(f)
                                              Dim frm = CType(f, ZenriMex.frmShoweForms)
                                              For i As Integer = 0 To frm.gvEForms.RowCount - 1
                                                  If CStr(frm.gvEForms.GetRowCellValue(i, "FORMID")) = strGone Then frm.gvEForms.FocusedRowHandle = i
                                              Next
                                              frm.btnDeleteEForm.PerformClick()
                                              frm.Close()
                                          End Sub)
        ZenriMex.MainModule.objMain.barCreateEditeForms.PerformClick()
        Assert.Equal({DVCommon.ModMain.Message("EF3")}, Messages.ToArray)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM EFORM_MASTER WHERE FORMID = @ID", "ID", strGone))
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EFORM_MASTER WHERE FORMID = @ID", "ID", strKept))
    End Sub
End Class
