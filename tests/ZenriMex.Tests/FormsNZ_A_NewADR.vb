Imports System.Windows.Forms
Imports Xunit

' frmNewADR (a new page template of the scanner's batch separation): an imported image is kept
' under its name with the file and a thumbnail, and added to the caller's list.
Public Class FormsNZ_A_NewADR
    <Fact>
    Public Sub ImportedImageIsKeptUnderItsName()
        StartClient()
        Dim strImage As String = IO.Path.Combine(IO.Path.GetTempPath(), "nz" & Guid.NewGuid.ToString("N") & ".png")
        Using bmp As New Drawing.Bitmap(40, 60)
            bmp.Save(strImage, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim strName As String = Unique("Separator sheet")
        Dim dt As DataTable = ImportAndSave(strImage, strName)
        Assert.Equal(strName, dt.Rows(0)("ADRNAME"))
        Assert.Equal(dt.Rows(0)("ADRID").ToString, Scalar("SELECT ADRID FROM ADR WHERE ADRNAME = @N", "N", strName))
        Assert.Equal(New IO.FileInfo(strImage).Length.ToString, Scalar("SELECT OCTET_LENGTH(ADRFILE) FROM ADR WHERE ADRNAME = @N", "N", strName))
    End Sub

    <Fact>
    Public Sub ImportedPdfIsKeptAsItsFirstPageRendered()
        StartClient()
        ' the scanner window that opens this dialog makes its page-template folder
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "Melranex", "ADR")
        IO.Directory.CreateDirectory(strFolder)
        Dim strPdf As String = NewPdf("alpha")
        Dim strName As String = Unique("Separator page")
        ImportAndSave(strPdf, strName)
        Assert.Equal(New IO.FileInfo(IO.Path.Combine(strFolder, "ADRTIFF.tif")).Length.ToString, Scalar("SELECT OCTET_LENGTH(ADRFILE) FROM ADR WHERE ADRNAME = @N", "N", strName))
    End Sub

    ' Imports strFile in the dialog, names it strName and saves; returns the caller's list.
    Private Function ImportAndSave(strFile As String, strName As String) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("SELECT", GetType(Boolean))
        dt.Columns.Add("ADRID")
        dt.Columns.Add("ADRNAME")
        dt.Columns.Add("ADRTHUMBNAIL", GetType(Object))
        dt.Columns.Add("DELETE", GetType(Object))
        OnDialog("DialogForm") = Sub(f) FormsNZAHelpers.PickFile(f, strFile)
        Using frm As New ZenriMex.frmNewADR(dt)
            frm.Show()
            frm.btnImport.PerformClick()
            frm.txtName.Text = strName
            frm.btnSave.PerformClick()
        End Using
        Return dt
    End Function
End Class
