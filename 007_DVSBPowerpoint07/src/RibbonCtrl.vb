' Each ribbon button click is forwarded to one method on Globals.ThisAddIn. Every handler wraps
' its call in the same Try/Catch. Any exception is written to the log with WriteLog, shown in a
' message box only when show_error is True, and not rethrown. The check-in button is the only one
' that changes shared state first.
Imports DVCommon.ModMain
Imports Microsoft.Office.Core
Imports System.Resources

Partial Public Class RibbonCtrl

    ''' <summary>
    ''' Nothing is set up on load, so each handler reaches the add-in through Globals.ThisAddIn only
    ''' when its button is clicked.
    ''' </summary>
    Private Sub RibbonCtrl_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSave.Click
        Try
            Globals.ThisAddIn.SavetoDocsvault("SV")

        Catch ex As Exception
            ' The log is written before the show_error test, so failures are recorded even when no
            ' message box appears.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCheckin_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckin.Click
        Try
            ' The flag is set before CheckInFile runs, so it is already True during that call.
            ' Nothing here resets it, so it stays True afterwards, even when CheckInFile throws.
            IsCheckInClick = True
            Globals.ThisAddIn.CheckInFile(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnUndochkout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnUndochkout.Click
        Try
            Globals.ThisAddIn.UndoCheckoutFile()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnSaveasNew_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSaveasNew.Click
        Try
            Globals.ThisAddIn.SaveasNewFile()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCheckout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckout.Click
        Try
            Globals.ThisAddIn.CheckOutToEdit()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnView.Click
        Try
            ' Like the other handlers, a failure in ViewFile ends in the Catch block and goes no
            ' further than this handler.
            Globals.ThisAddIn.ViewFile()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


End Class
