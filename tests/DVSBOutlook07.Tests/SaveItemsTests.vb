Imports System.IO
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class OutlookAddInTests
    ' The main window's "Save Items" with a mail selected: the mail goes into the vault
    ' folder picked in the import dialog as "<subject>.msg".
    <Fact>
    Public Sub SaveItems_FilesTheSelectedMailIntoThePickedFolder()
        Dim mail As Outlook.MailItem = app.Deliver(NewMail(Work, "Order 17", "order.txt"))
        app.ActiveExplorer().AddToSelection(mail)
        addin.CustomUI.Load("Microsoft.Outlook.Explorer", app.ActiveExplorer())
        strPick = "Outlook06 Files\Mail"
        addin.CustomUI.Control("btnSaveItems").Click()
        Dim import As Form = Application.OpenForms.Cast(Of Form)().First(Function(f) f.GetType().Name = "frmAddFileFolder" AndAlso f.Visible)
        Dim path As DevExpress.XtraEditors.ButtonEdit = CType(import.Controls.Find("cmdPath", True)(0), DevExpress.XtraEditors.ButtonEdit)
        path.PerformClick(path.Properties.Buttons(0))
        CType(import.Controls.Find("cmdImport", True)(0), Button).PerformClick()
        Dim document As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = 'FDO6000002' AND FILENAME = 'Order 17.msg'")
        Assert.Equal(File.ReadAllBytes(IO.Path.Combine(Work, "Order 17.msg")), CType(document, Byte()))
    End Sub
End Class
