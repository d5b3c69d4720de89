Imports Xunit

' frmTemplateSelect for folder templates: the template focused in the list is the one handed back.
Public Class FormsNZ_B_TemplateSelect
    <Fact>
    Public Sub FocusedFolderTemplateIsHandedBack()
        Start()
        Dim strId As String = "FT" & New Random().Next(10000000, 99999999).ToString
        Dim strName As String = Unique("Project folders")
        Exec("INSERT INTO FOLDERTEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, TEMPDESCRIPTION, OWNERID) VALUES (@ID, @N, 'per project', 'UR0001')", "ID", strId, "N", strName)
        Using frm As New ZenriMex.frmTemplateSelect(True)
            frm.Show()
            For i As Integer = 0 To frm.gvGroupTemplate.RowCount - 1
                If CStr(frm.gvGroupTemplate.GetRowCellValue(i, "TEMPLATEID")).Trim = strId Then frm.gvGroupTemplate.FocusedRowHandle = i
            Next
            frm.btnOk.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.OK, frm.DialogResult)
            Assert.Single(frm.myRow)
            Assert.Equal(strName, CStr(frm.myRow(0)("Template Name")))
        End Using
    End Sub
End Class
