Imports Xunit

' frmReportWizard, as the main window's Add/Edit Report opens it for a new report: a
' name, one document detail chosen as its column, Finish.
Public Class FormsNZ_Pdf_ReportWizard
    <Fact>
    Public Sub FinishKeepsTheReportWithItsChosenColumn()
        StartClient()
        Dim strName As String = Unique("Weekly")
        Dim strColumn As String
        Using frm As New ZenriMex.frmReportWizard("NEW")
            frm.Show()
            Application.DoEvents()
            frm.txtReportname.Text = strName
            ' Next, page by page, to the columns' page.
            While Not frm.cmdAddProperty.Visible AndAlso frm.btnNext.Enabled
                frm.btnNext.PerformClick()
                Application.DoEvents()
            End While
            ' The built-in details' grid clicked on its first row, then Add.
            strColumn = CStr(frm.gvDefCol.GetRowCellValue(0, "PROPERTYID"))
            frm.gvDefCol.FocusedRowHandle = 0
            frm.gvDefCol.SelectRow(0)
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.gdDefCol, New Object() {EventArgs.Empty})
            frm.cmdAddProperty.PerformClick()
            Assert.Equal(1, frm.gvAssgProp.RowCount)
            frm.btnfinish.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim strId As String = Scalar("SELECT REPORTID FROM REPORTMASTER WHERE REPORTNAME = @N AND OWNERID = 'UR0001'", "N", strName)
        Assert.NotEqual("", strId)
        Assert.Equal(strColumn & "|1", Scalar("SELECT LIST(TRIM(PROPERTYID) || '|' || ORDERID) FROM REPORTCOLUMNS WHERE REPORTID = @I", "I", strId))
    End Sub
End Class
