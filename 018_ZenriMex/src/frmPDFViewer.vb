Imports DevExpress.XtraEditors

''' <summary>
''' The older PDF viewer (GdPicture's viewer filling the window) that the find dialog searches on
''' its viewer path (frmpdfFind.New(True, viewer)): the viewer control and the flag telling that a
''' find dialog is open on it. Written from its caller, frmpdfFind.
''' </summary>
Public Class frmPDFViewer
    Inherits XtraForm

    Friend WithEvents GdViewer1 As GdPicture.GdViewer
    ''' <summary>True while a find dialog is open on this viewer (the dialog clears it when it closes).</summary>
    Public blnfrmfind As Boolean = False

    Public Sub New()
        GdViewer1 = New GdPicture.GdViewer With {.Dock = DockStyle.Fill, .Name = "GdViewer1"}
        Controls.Add(GdViewer1)
        Text = My.Resources.frmPDFViewerTitle
        ClientSize = New Size(800, 600)
    End Sub

End Class
