Imports DevExpress.XtraBars
Imports Xunit

' frmMain's New menu (J-018m-19) in the basic edition (the document server grants no licence): new
' rich text, Excel and PDF documents and new retention records are enterprise commands, hidden
' when the menu opens on a cabinet, and the e-forms are hidden as the server allows none; a new
' file from a template is offered. The grid's menu on a PDF hides the other enterprise jobs (edit in
' the client, compare, archive, reinstate, workflow, records, share links, shared spaces), and the tree has no
' workflow or shared-space views.
Public Class MainTests_E_AdminNew

    <Fact>
    Public Sub NewMenuOfTheBasicEditionHidesTheEnterpriseDocumentsAndEForms()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Basic"))
            ShowFolder(frm, strCab)
            Assert.False(DVCommon.ModMain.blnEnterpriseEdition)
            frm.popupNewCabinet.ShowPopup(frm.PointToScreen(Drawing.Point.Empty))
            Try
                Application.DoEvents()
                Assert.True(frm.popupNewFile.Enabled)
                Assert.Equal(BarItemVisibility.Always, frm.popupNewFile.Visibility)
                For Each item As BarItem In New BarItem() {frm.popupNewRtf, frm.popupNewExcel, frm.popNewPDF, frm.popupRetentionBlankGrid, frm.popupeForms, frm.tbtnEForm}
                    Assert.Equal(BarItemVisibility.Never, item.Visibility)
                Next
            Finally
                frm.popupNewCabinet.Close()
            End Try
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub GridMenuAndTreeOfTheBasicEditionHideTheEnterpriseJobs()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Basic"))
            Dim strName As String = Unique("offer") & ".pdf"
            NewDocument(strCab, strName, "offer")
            ShowFolder(frm, strCab)
            SelectRows(frm, strName)
            For Each item As BarItem In New BarItem() {frm.popEditInMelranex, frm.popCompareGrid, frm.popArchiveGrid, frm.popUnachiveGrid, frm.popWorkflow, frm.popViewRecordGrid, frm.popAssignRetentionGrid, frm.popShareLinks, frm.btbnShareDocument}
                Assert.Equal(BarItemVisibility.Never, item.Visibility)
            Next
            Assert.Null(frm.Getnode("WORKFLOW"))
            Assert.Null(frm.Getnode("SHAREDSPACE"))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
