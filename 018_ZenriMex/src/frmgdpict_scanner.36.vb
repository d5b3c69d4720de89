Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Frees what the last file's pages took while documents are filed one after another.</summary>
    Private Sub ReleaseGDPImage()
        If img_stamp <> 0 Then
            oGdPictureImaging.ReleaseGdPictureImage(img_stamp)
            img_stamp = 0
        End If
        OptimizeMemory()
    End Sub
End Class
