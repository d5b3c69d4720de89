''' <summary>
''' Subscribes to the page header's BeforePrint event, which passes a cancelable argument.
''' </summary>
Public Class rptCOISearch

    Private Sub PageHeader_BeforePrint(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PageHeader.BeforePrint

    End Sub
End Class
