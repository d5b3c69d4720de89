Imports System.Windows.Forms
Imports Xunit

' frmNewScanSettings (the name of a new scan profile copied from an existing one): a name in use
' is refused, a new one is taken.
Public Class FormsNZ_A_NewScanSettings
    <Fact>
    Public Sub NameInUseIsRefusedAndANewOneTaken()
        StartClient()
        Dim strName As String = Unique("Invoices 300 dpi")
        Exec("INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME) VALUES (@ID, @N)", "ID", "SZ" & New Random().Next(10000000, 99999999).ToString, "N", strName)
        Using frm As New ZenriMex.frmNewScanSettings
            frm.Show()
            Assert.Contains(strName, DirectCast(frm.lkpscansettings.Properties.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("SCANSETTINGNAME").ToString))
            frm.txtnName.Text = strName.ToLowerInvariant
            frm.btnOk.PerformClick()
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.Equal({DVCommon.ModMain.Message("A247")}, Messages.ToArray)
            frm.txtnName.Text = strName & " copy"
            frm.btnOk.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub
End Class
