Namespace Events

    ''' <summary>
    ''' What the document viewer control hands its DocumentCheckout and ShowFullScreen events:
    ''' the viewer asks its host to check out, or to show full screen, the document it shows.
    ''' </summary>
    Public Class DocumentCheckoutArg
        Inherits EventArgs
    End Class

End Namespace
