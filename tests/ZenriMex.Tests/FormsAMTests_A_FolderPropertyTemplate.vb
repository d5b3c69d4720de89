Imports Xunit

' The template manager (frmFolderPropertyTemplate) as the main window's Audit Templates opens it,
' and its New button's template editor (frmEditPropertyTemplate): a template without a name is
' refused (A260); named, Save stores it (TEMPLATEMASTER, type AT, listed) with the events ticked
' (AUDITTEMPLATE.AUDITFLG) under an id of its own and the list shows it; Delete, answered Yes,
' takes both rows out.
Public Class FormsAMTests_A_FolderPropertyTemplate
    <Fact>
    Public Sub AnAuditTemplateIsSavedWithItsEventsAndDeleted()
        Start()
        MainWindow()
        Dim strName As String = Unique("Watch reads")
        Dim blnNamelessRefused As Boolean
        ' (run after the timer's tick, so that the refusal's message box is answered)
        OnDialog("frmEditPropertyTemplate") = Sub(f) f.BeginInvoke(Sub()
                                                                       Dim frmEdit As ZenriMex.frmEditPropertyTemplate = CType(f, ZenriMex.frmEditPropertyTemplate)
                                                                       frmEdit.chkView.Checked = True
                                                                       frmEdit.chkAdd.Checked = True
                                                                       frmEdit.btnAuditTempSave.PerformClick()
                                                                       blnNamelessRefused = frmEdit.Visible AndAlso Messages.Count = 1
                                                                       frmEdit.txtAuditTemplate.Text = strName
                                                                       frmEdit.txtAuditTempDesc.Text = "views and additions"
                                                                       frmEdit.btnAuditTempSave.PerformClick()
                                                                   End Sub)
        Using frm As New ZenriMex.frmFolderPropertyTemplate(ZenriMex.frmFolderPropertyTemplate.OtherTemplate.Audit)
            frm.Show()
            frm.cmdNewAuditTemp.PerformClick()
            Assert.True(blnNamelessRefused)
            Dim strId As String = Scalar("SELECT TEMPLATEID FROM TEMPLATEMASTER WHERE TEMPNAME = @N", "N", strName).Trim
            Assert.Equal("AT|1|views and additions|UR0001", Scalar("SELECT TEMPTYPE || '|' || USERTEMPLATE || '|' || TEMPDESC || '|' || OWNERID FROM TEMPLATEMASTER WHERE TEMPLATEID = @I", "I", strId))
            Assert.StartsWith("0110000", Scalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = @I", "I", strId))
            Assert.Equal(strId, frm.gvAuditTemplate.GetRowCellValue(frm.gvAuditTemplate.FocusedRowHandle, "TEMPLATEID").ToString.Trim)
            ' (the default audit settings of items, AT00000001, are no template's)
            Assert.Equal(New String("1"c, 29), Scalar("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID = 'AT00000001'"))

            Answers.Enqueue(DialogResult.Yes)
            frm.cmdDelAuditTemp.PerformClick()
            Assert.Equal("0|0", Scalar("SELECT (SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPLATEID = @I) || '|' || (SELECT COUNT(*) FROM AUDITTEMPLATE WHERE AUDITTEMPID = @I) FROM RDB$DATABASE", "I", strId))
            Assert.True(frm.gvAuditTemplate.LocateByValue("TEMPLATEID", strId) < 0)
        End Using
    End Sub
    ' Security Templates: New, a name and the administrators' group added (its rights dialog, with
    ' the right to see the item it gives a new member) and saved: the template (type SE) with the
    ' group's rights (SECURITYTEMPLATE).
    <Fact>
    Public Sub ASecurityTemplateIsSavedWithTheGroupAdded()
        Start()
        MainWindow()
        Dim strName As String = Unique("Readers")
        OnDialog("frmSecurityAssign") = Sub(f)
                                            Dim lst As DevExpress.XtraEditors.CheckedListBoxControl = f.Controls.OfType(Of DevExpress.XtraEditors.CheckedListBoxControl).First
                                            Dim dtNames As DataTable = CType(lst.DataSource, DataTable)
                                            lst.SetItemChecked(dtNames.Rows.IndexOf(dtNames.Select("GUID = 'GR0001'")(0)), True)
                                            f.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton).First(Function(b) b.Text = "&OK").PerformClick()
                                        End Sub
        OnDialog("frmEditPropertyTemplate") = Sub(f) f.BeginInvoke(Sub()
                                                                       Dim frmEdit As ZenriMex.frmEditPropertyTemplate = CType(f, ZenriMex.frmEditPropertyTemplate)
                                                                       frmEdit.txtSecurityTemplate.Text = strName
                                                                       frmEdit.cmdAdd.PerformClick()
                                                                       frmEdit.btnSecTempSave.PerformClick()
                                                                   End Sub)
        Using frm As New ZenriMex.frmFolderPropertyTemplate(ZenriMex.frmFolderPropertyTemplate.OtherTemplate.Security)
            frm.Show()
            frm.cmdNewSecTemp.PerformClick()
        End Using
        Dim strId As String = Scalar("SELECT TEMPLATEID FROM TEMPLATEMASTER WHERE TEMPNAME = @N AND TEMPTYPE = 'SE' AND USERTEMPLATE = 1", "N", strName).Trim
        Assert.StartsWith("SE", strId)
        Assert.Equal("GR0001|YNNNNNNNNNNN", Scalar("SELECT LIST(TRIM(USERID) || '|' || URIGHTS) FROM SECURITYTEMPLATE WHERE SECURITYID = @I", "I", strId))
    End Sub
End Class
