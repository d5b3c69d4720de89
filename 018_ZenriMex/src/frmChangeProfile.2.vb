Partial Public Class frmChangeProfile
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>The database server's date and time as a note's heading shows it ("15-Dec-2026 07:30 PM").</summary>
    Private Function GetServerDate_DocNotes() As String
        Return GetServerDateTime().ToString("dd-MMM-yyyy hh:mm tt", Cl_En)
    End Function
End Class
