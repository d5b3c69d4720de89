' The FormsNZ_B tests' part of a dialog: run after the dialog's showing has returned to its message
' loop, so that message boxes and dialogs the step opens are answered too.
Friend Module FormsNZBSession
    Friend Function Later(ByVal act As Action(Of Windows.Forms.Form)) As Action(Of Windows.Forms.Form)
        Return Sub(f) f.BeginInvoke(Sub() act(f))
    End Function
End Module
